Imports System.Drawing
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Macchine.Core.UI

''' --------------------------------------------------------------------------------------------------------------------
''' <summary>This Base Class provides a standard representation of objects that uses HTML as a format and MUST BE USED WITH NAVAJO HTML ENGINE.</summary>
''' <remarks></remarks>
''' --------------------------------------------------------------------------------------------------------------------
Namespace Export.HTML.Tips
    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>Tip Format Class (Generic)</summary>
    ''' <remarks>A Tip is a boring kind of clues for the final user that explains, using a partial and generic representation, and sometimes even using graphics, what does a specific data source represent. The Tip will be represented inside a ToolTip field.</remarks>
    ''' --------------------------------------------------------------------------------------------------------------------
    Public MustInherit Class absPreviewHTML(Of TDataRow As DataRow)
        Inherits absPreview(Of TDataRow)

        ''' <summary>
        ''' Resource key looked up by DefaultStyleSheet when no stylesheet has been set.
        ''' </summary>
        Friend Const DEFAULTSTYLESHEET_RESOURCENAME As String = "nodetooltip"
        Public Const DEFAULTCLASS_NAME As String = "htmltooltip"

#Region "Style"

#Region " Properties "
        ' ----------------------------------------------------------------------
        ''' <summary>Represent the default StyleSheet (CSS string) to use when building a Tip.</summary>
        '''  ----------------------------------------------------------------------
        Public Shared Property DefaultStyleSheet As String
            Get
                ' Loaded lazily and cached. Setting this to Nothing or an empty string makes the
                ' next read reload it from the resource.
                If String.IsNullOrEmpty(sDefaultStyleSheet) Then
                    sDefaultStyleSheet = BaseApp.GetString(DEFAULTSTYLESHEET_RESOURCENAME)
                End If
                Return sDefaultStyleSheet
            End Get
            Set(ByVal value As String)
                sDefaultStyleSheet = value
            End Set
        End Property
        Private Shared sDefaultStyleSheet As String

        ' ----------------------------------------------------------------------
        ''' <summary>Represent the Default "gloabal" InLine Style for class HTML Tip.</summary>
        '''  ----------------------------------------------------------------------
        Public Shared Property DefaultClassInLineStyle As String
            Get
                Dim fSize As Single
                ' Unlike the stylesheet, the computed default is not cached. Each read rebuilds it
                ' from the current system font until a value is set.
                Dim sClassInLineStyle As String = sDefaultClassInLineStyle
                If String.IsNullOrEmpty(sClassInLineStyle) Then
                    ' The font size is capped at 9pt. A 9.75pt message box font gives 9, and an
                    ' 8pt font stays 8.
                    fSize = If(SystemFonts.MessageBoxFont.SizeInPoints > 9, 9, SystemFonts.MessageBoxFont.SizeInPoints)
                    sClassInLineStyle = String.Format("font: {0}pt {1}", fSize, SystemFonts.MessageBoxFont.FontFamily.Name)
                End If
                Return sClassInLineStyle
            End Get
            Set(ByVal value As String)
                sDefaultClassInLineStyle = value
            End Set
        End Property
        Private Shared sDefaultClassInLineStyle As String
#End Region

#End Region

#Region "Return String"

        ' ----------------------------------------------------------------------
        ''' <summary>This function will return the full tip formatted for HTML.</summary>
        ''' <param name="rowSource">Row to be Evaluated and builded as a TIP .</param>
        ''' <returns>The correct tip value in string for e specific object if evaluated.</returns>
        ''' <remarks>
        ''' <para>TIP Will be formatted using a technique that will identify every corresponding object section to compose the final tip.</para>
        ''' <para>SECTIONS:</para>
        ''' <para>    - Icon: It identify the object passed and for usuability purposes shows a correlated image to the final user.</para>
        ''' <para>    - Tip HEADER: The Generic Objectname for the object we want to evaluate.</para>
        ''' <para>    - Tip DETAILS , if set to become visible: These are properties summary that will shows important object detail or information values (i.e. phone numbers , e-mail addresses ,etc.).</para>
        ''' </remarks>
        ''' ----------------------------------------------------------------------
        Public Overrides Function ToFormattedString(ByVal rowSource As TDataRow) As String
            Dim sb As StringBuilder
            Dim sHeader As String
            Dim sBody As String
            Dim sMainIconPath As String
            Dim sInnerIconFlag As String
            Dim sHeadText As String
            Dim sDetailText As String
            Dim iRowSpan As Integer

            ' The enum converts to Boolean here. Any nonzero verbosity builds the tip, and the
            ' zero value returns an empty string.
            If TipVerbosity Then
                sb = New StringBuilder(1024)
                Try

                    ' The icon path is computed before the markup is built. A subclass that throws
                    ' here lands in the Catch with nothing written yet.
                    sMainIconPath = proGetIconPathIndex(rowSource)
                    sHeadText = proGetTipHeaderText(rowSource)
                    sInnerIconFlag = ""
                    sDetailText = proGetTipHeaderSubText(rowSource)

                    ' Details are only requested above Normal, so proGetTipDetails is not called
                    ' at Normal or lower.
                    Dim dicToolTip As Dictionary(Of String, String) = If(TipVerbosity > enTipVerbosity.Normal,
                                                                         proGetTipDetails(rowSource),
                                                                         Nothing)
                    ' The outer table gets the "details" class only when details are requested.
                    ' Otherwise it gets an empty class.
                    sBody = If(TipVerbosity > enTipVerbosity.Normal, "details", String.Empty)
                    ' Counts the detail rows. It only matters when an inner icon is set, and then
                    ' it becomes the rowspan of the right-hand image cell.
                    iRowSpan = If(dicToolTip Is Nothing, 0, dicToolTip.Count)

                    ' The header cell class depends only on the inner icon flag: "icon250" when
                    ' one is set, otherwise "icon".
                    sHeader = If(String.IsNullOrEmpty(sInnerIconFlag), "icon", "icon250")

                    ' The Using blocks nest like the HTML they build: table, row, then cell. Each
                    ' block has to close inside its parent's block.
                    Using container As New clNavajoTagContainer(sb)
                        Using hTable As New tagTable(container, sBody)

                            Using hTr As New tagTr(hTable)

                                Using thHeader As New tagTh(hTr, sHeader)
                                    If Not String.IsNullOrEmpty(sMainIconPath) Then
                                        ' An empty icon path leaves the header cell present but
                                        ' with no image, so the title column does not shift.
                                        Using New tagImg(proGetIconPathIndex(rowSource), String.Empty, thHeader)
                                            ' icona principale
                                        End Using
                                    End If
                                End Using

                                ' Titolo ed eventuali Sottotitoli Display Label
                                Using tdHD As New tagTd(hTr)
                                    ' An empty title still emits its td, which keeps the first row
                                    ' at two cells.
                                    If Not String.IsNullOrEmpty(sHeadText) Then
                                        Using H As New tagH(2, tdHD)
                                            H.Tags.Append(sHeadText, enStringContent.Dirty)
                                        End Using
                                    End If
                                End Using
                            End Using

                            ' The second row holds the subtitle in the same column as the title.
                            Using hTr As New tagTr(hTable)
                                If Not String.IsNullOrEmpty(sInnerIconFlag) Then

                                    ' Any nonzero detail count becomes 2, so the image covers the
                                    ' subtitle row and the details row.
                                    If iRowSpan > 0 Then iRowSpan = 2
                                    ' Mensiola Destra Immagini
                                    Using tHeaderER As New tagTh(0, iRowSpan, hTr, "image250")
                                        Using New tagImg(sInnerIconFlag, String.Empty, tHeaderER)
                                            ' icona label
                                        End Using
                                    End Using
                                Else
                                    ' An empty th with the header class keeps the subtitle aligned
                                    ' under the title when there is no inner icon.
                                    Using tHeaderE As New tagTh(hTr, sHeader)
                                    End Using
                                End If

                                Using tdD As New tagTd(hTr)
                                    If Not String.IsNullOrEmpty(sDetailText) Then
                                        Using H As New tagH(4, tdD)
                                            H.Tags.Append(sDetailText, enStringContent.Dirty)
                                        End Using
                                    End If
                                End Using
                            End Using

                            ' The third row appears only when at least one detail exists. Nothing
                            ' and an empty dictionary both skip it.
                            If Not dicToolTip Is Nothing AndAlso dicToolTip.Count > 0 Then
                                Using hTR As New tagTr(hTable)
                                    ' With an inner icon, the rowspan from the row above already
                                    ' fills this column, so no placeholder th is added.
                                    If String.IsNullOrEmpty(sInnerIconFlag) Then
                                        Using thE As New tagTh(hTR, sHeader)

                                        End Using
                                    End If
                                    Using tdD As New tagTd(hTR)
                                        Using tl As New tagTable(hTR)

                                            proAppendTableBodyDetails(tl, dicToolTip)
                                        End Using
                                    End Using
                                End Using
                            End If
                        End Using
                    End Using

                Catch ex As Exception
                    ' Failures go to proAppendException. Whatever markup sb already holds is still
                    ' returned below.
                    proAppendException(sb, ex)
                End Try
                Return sb.ToString
            Else
                Return String.Empty
            End If
        End Function

        Public Overrides ReadOnly Property LocaleTableName As String
            Get
                Return String.Empty
            End Get
        End Property

#End Region

#Region "Append Line"

        ' ----------------------------------------------------------------------
        ''' <summary>Appends an HTML line break.</summary>
        '''  ----------------------------------------------------------------------
        Protected Overridable Sub proAppendLine(ByVal sb As StringBuilder)
            ' A Nothing builder is ignored, not treated as an error.
            If Not sb Is Nothing Then
                sb.AppendLine("<br>")
            End If
        End Sub

        ' ----------------------------------------------------------------------
        ''' <summary>Appends the given number of HTML line breaks.</summary>
        '''  ----------------------------------------------------------------------
        Protected Overridable Sub proAppendLine(ByVal sb As StringBuilder, ByVal iCount As Integer)
            If Not sb Is Nothing Then
                ' Zero or a negative count appends nothing.
                For i As Integer = 1 To iCount
                    proAppendLine(sb)
                Next
            End If
        End Sub

#End Region

#Region "Property"
        ''' ----------------------------------------------------------------------
        ''' <summary>
        ''' Tipo di visualizzazione dell'anteprima
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        ''' ----------------------------------------------------------------------
        Public Overridable Property TipVerbosity As enTipVerbosity
            Get
                Return byTipVerbosity
            End Get
            Set(ByVal value As enTipVerbosity)
                byTipVerbosity = value
            End Set
        End Property
        Private byTipVerbosity As enTipVerbosity
#End Region

#Region "Image Path"
        ''' ----------------------------------------------------------------------
        ''' <summary>
        ''' Ritorna il path dell'immagine correlata al rowSource passato
        ''' </summary>
        ''' <param name="rowSource"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        ''' ----------------------------------------------------------------------
        Public Overridable Function GetImagePath(ByRef rowSource As TDataRow) As String
            ' Passes a maximum width of 0. Subclasses customise the two-argument overload.
            Return GetImagePath(rowSource, 0)
        End Function

        ''' ----------------------------------------------------------------------
        ''' <summary>
        ''' Ritorna il path dell'immagine correlata al rowSource passato, specificando altezza massima consentita
        ''' </summary>
        ''' <param name="rowSource"></param>
        ''' <param name="iMaxWidth">larghezza massima consentita (< 0 = nessun vincolo)</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        ''' ----------------------------------------------------------------------
        Public Overridable Function GetImagePath(ByRef rowSource As TDataRow, ByVal iMaxWidth As Integer) As String
            ' By default, rows have no image path.
            Return String.Empty
        End Function
#End Region

#Region "Lists and plain text"
        ' ----------------------------------------------------------------------
        ''' <summary>The tips of several rows, one after the other.</summary>
        '''  ----------------------------------------------------------------------
        Public Overrides Function ToFormattedString(ByVal rowsSource() As TDataRow) As String
            Dim sb As New StringBuilder()
            If rowsSource IsNot Nothing Then
                For Each rowSource As TDataRow In rowsSource
                    sb.Append(Me.ToFormattedString(rowSource))
                Next
            End If
            Return sb.ToString()
        End Function

        ' ----------------------------------------------------------------------
        ''' <summary>The tip of a row as text: its caption, its sub-caption and, above Normal verbosity, one
        ''' "name: value" line a detail.</summary>
        '''  ----------------------------------------------------------------------
        Public Overrides Function ToPlainTextString(ByVal rowSource As TDataRow) As String
            Dim sb As New StringBuilder()
            If TipVerbosity AndAlso rowSource IsNot Nothing Then
                Dim sHeadText As String = proGetTipHeaderText(rowSource)
                Dim sSubText As String = proGetTipHeaderSubText(rowSource)
                If Not String.IsNullOrEmpty(sHeadText) Then sb.AppendLine(sHeadText)
                If Not String.IsNullOrEmpty(sSubText) Then sb.AppendLine(sSubText)
                If TipVerbosity > enTipVerbosity.Normal Then
                    Dim dicToolTip As Dictionary(Of String, String) = proGetTipDetails(rowSource)
                    If dicToolTip IsNot Nothing Then
                        For Each kvDetail As KeyValuePair(Of String, String) In dicToolTip
                            sb.AppendLine(String.Concat(kvDetail.Key, ": ", kvDetail.Value))
                        Next
                    End If
                End If
            End If
            Return sb.ToString()
        End Function

        Public Overrides Function ToPlainTextString(ByVal rowsSource() As TDataRow) As String
            Dim sb As New StringBuilder()
            If rowsSource IsNot Nothing Then
                For Each rowSource As TDataRow In rowsSource
                    sb.Append(Me.ToPlainTextString(rowSource))
                Next
            End If
            Return sb.ToString()
        End Function
#End Region

#Region "Tip"
        ' ----------------------------------------------------------------------
        ''' <summary>Property used to get Each Class header as CAPTION Text.</summary>
        '''  ----------------------------------------------------------------------
        Protected MustOverride Function proGetTipHeaderText(ByVal rowSource As TDataRow) As String

        ''' ----------------------------------------------------------------------
        ''' <summary>Property used to get Each Class Detail as a Dictionary Collection.</summary>
        '''  ----------------------------------------------------------------------
        Protected MustOverride Function proGetTipDetails(ByVal rowSource As TDataRow) As Dictionary(Of String, String)

        ' ----------------------------------------------------------------------
        ''' <summary>Property used to get Each Class header as sub-CAPTION Text.</summary>     
        '''  ----------------------------------------------------------------------
        Protected Overridable Function proGetTipHeaderSubText(ByVal rowSource As TDataRow) As String
            ' By default there is no subtitle. The second row is still emitted, with an empty
            ' cell.
            Return String.Empty
        End Function

        ' ----------------------------------------------------------------------
        ''' <summary>Icon controlled Path-Index String for Action retrieve a Proper icon.</summary>
        ''' <remarks>
        ''' Using a Standard Structure Path filled with CORRECT data. 
        ''' </remarks>
        '''  ----------------------------------------------------------------------
        Protected Overridable Function proGetIconPathIndex(ByRef rowSource As TDataRow) As String
            Dim sPath As String = String.Empty
            ' Builds "icon:32:<index>". For example, library index 5 gives "icon:32:5".
            Dim sPathTemplate As String = "icon:{0}:{1}"
            Try
                sPath = String.Format(sPathTemplate, _
                                                     32, _
                                                     absIconManager.Current.GetIconIndexFromLibraryForRow(rowSource, DataRowState.Modified))
            Catch ex As Exception
                ' Any failure in the icon lookup falls back to index 0 in the same format.
                sPath = "icon:32:0"
            End Try
            Return sPath
        End Function
#End Region

#Region "Manage Exception"

        ' ----------------------------------------------------------------------
        ''' <summary>Add an Exception Detail to a Report Section.</summary>
        ''' <param name="sb"> HTML Stringbuilder.</param>
        ''' <param name="ex"> Generated Exception.</param>
        '''  ----------------------------------------------------------------------
        Protected Overridable Sub proAppendException(ByVal sb As StringBuilder, ByVal ex As Exception)
            ' A builder created here is local to this call and is not seen by the caller.
            If sb Is Nothing Then sb = New StringBuilder(1024)

            sb.Append(String.Format("Si è verificata un'eccezione in fase di generazione dell'anteprima. " & _
                                                            "\par\par{0}{1}{2}", _
                                                            Environment.NewLine, _
                                                            Environment.NewLine, _
                                                            ex.Message))
        End Sub

#End Region

#Region "Append Table"

        ''' ----------------------------------------------------------------------
        ''' <summary>
        ''' Aggiunge al tag passato i dettagli del tip in formato stile a griglia (key: value)
        ''' </summary>
        ''' <param name="table">Tag a cui aggiungere i dettagli della tabella</param>
        ''' <param name="dicDetails">Dettagli da aggiungere</param>
        ''' <remarks></remarks>
        ''' ----------------------------------------------------------------------
        Protected Overridable Sub proAppendTableBodyDetails(ByRef table As tagTable, ByRef dicDetails As Dictionary(Of String, String))
            Try
                If dicDetails Is Nothing _
                OrElse dicDetails.Count = 0 Then Exit Sub

                ' Keys and values are laid out in two columns if at least one value is non-blank.
                ' Otherwise a single column is used.
                Dim iColspan As Integer = 1
                ' Produces labels such as "Tel. 1: ".
                Dim sFormatKey As String = "{0}: "
                For Each sValue As String In dicDetails.Values
                    ' A Nothing value makes Trim throw. The empty Catch below then stops the table
                    ' from being built.
                    If String.IsNullOrEmpty(sValue.Trim()) Then Continue For

                    iColspan = 2
                    Exit For
                Next

                Using tBody As New tagTElement(enTElement.tBODY, table)
                    For Each kv As KeyValuePair(Of String, String) In dicDetails
                        Using tr As New tagTr(tBody)
                            ' A value of exactly one space marks a key-only header row. Because
                            ' Trim makes it blank, it does not count toward the two-column check.
                            Select Case kv.Value
                                ' The key spans the full width. With only single-space values,
                                ' iColspan stays 1.
                                Case Chr(32)
                                    Using th As New tagTh(iColspan, tr, "row")
                                        th.Tags.Append(String.Format(sFormatKey, kv.Key), enStringContent.Dirty)
                                    End Using
                                Case Else
                                    ' An empty value shows the key alone as a plain cell spanning
                                    ' the width. A non-empty value gives a "Key: " header cell
                                    ' followed by the value.
                                    If Not String.IsNullOrEmpty(kv.Value) Then
                                        Using th As New tagTh(tr, "row")
                                            th.Tags.Append(String.Format(sFormatKey, kv.Key), enStringContent.Dirty)
                                        End Using
                                        Using td As New tagTd(tr)
                                            td.Tags.Append(kv.Value, enStringContent.Dirty)
                                        End Using
                                    Else
                                        Using td As New tagTd(iColspan, tr)
                                            td.Tags.Append(kv.Key, enStringContent.Dirty)
                                        End Using
                                    End If
                            End Select

                        End Using
                    Next
                End Using
            Catch ex As Exception
            End Try
        End Sub

#End Region

#Region "New"

        ''' ----------------------------------------------------------------------
        ''' <summary>Create a new Instance of the Class.</summary>
        ''' ----------------------------------------------------------------------
        Protected Sub New()
            MyBase.New()

            ' New previews default to the most detailed level.
            byTipVerbosity = enTipVerbosity.PictureAndDetails
        End Sub

#End Region
    End Class
End Namespace
