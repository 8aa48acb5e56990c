' Base for report previews: it provides a BLOB manager, a zoom value, a language-aware text lookup
' over the application's local report DataSet, and a routine that draws sign images with captions
' into one grid bitmap. Text lookup goes from proTrans to proTransByColumn or proTransByRow. Both
' read and fill LocaleCache, keyed by table and CI, which the Localizzazione setter empties
' whenever the language changes, and both fall back to the caller's default text. The constructor
' takes the report DataSet from the current application, so BaseApp.Current must be a CEMApp.
' Derived classes supply the text builders for cards, fields and AS sections.
Imports System.Collections.Generic
Imports System.Drawing
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Macchine.Datasets

Namespace Export
    ''' <summary>
    ''' Questa classe astratta si pone in master/detail con la classe abstract absReport.
    '''      Questa classe è da considerarsi deprecata rispetto alla nuova classe generica absPreview(Of TDataRow As DataRow).
    ''' </summary>
    <System.Obsolete("Preferire la nuova classe abstract generica absPreview(Of TDataRow as DataRow)")> _
    Public MustInherit Class absPreview

#Region " Enums "

        ''' <summary>
        ''' Tutti is 0 and the other members take odd values from 1 to 23, two apart.
        ''' </summary>
        Public Enum enCampiVR
            Tutti = 0
            CondizioneOperativa = 1
            Pericoli = 3
            Localizzazione = 5
            StimaRischio1 = 7
            Provvedimenti = 9
            Indicazioni = 11
            Segnaletica = 13
            StimaRischio2 = 15
            RischioResiduo = 17
            Note = 19
            Requisiti = 21
            Valutazione = 23
        End Enum

#End Region

#Region " Costants "

        ''' <summary>
        ''' Holds False, the same value the shorter proTrans overloads pass for boByColumn.
        ''' </summary>
        Private Const TRANS_BY_COLUMN_METHOD As Boolean = False

#End Region

#Region " Attributes "

        '
        ' State.
        ' -> Objects.
        Private dsLocalReport As DataSet

        ' -> Strings & Ints.
        Private iZoom As Integer

        ' ->Others.
        Private cBLOBMan As clBLOBMan
        ''' <summary>
        ''' Keyed by table and CI, so each table keeps its own cached values. Emptied when
        ''' Localizzazione changes.
        ''' </summary>
        Private dicLocaleCache As Dictionary(Of String, String)
        ''' <summary>
        ''' Once set through the property it holds a trimmed upper-case code and is never empty; the
        ''' constructor starts it at IT.
        ''' </summary>
        Private sLocalizzazione As String

#End Region

#Region " Properties "

        ''' <summary>
        ''' Percentuale di zoom effettiva del report preview.
        ''' </summary>
        Public Overridable Property Zoom() As Integer
            Get
                Return iZoom
            End Get
            Set(ByVal value As Integer)
                iZoom = value
            End Set
        End Property

        ''' <summary>
        ''' Proprietà dedicata all'oggetto 'BLOB Manager'.
        ''' </summary>
        Public ReadOnly Property BLOBMan() As clBLOBMan
            Get
                If (cBLOBMan Is Nothing) Then
                    ' Created on first read unless the constructor was given one.
                    cBLOBMan = New clBLOBMan
                End If
                Return cBLOBMan
            End Get
        End Property

        ''' <summary>
        ''' Created on first use with room for 100 entries; proTransByColumn and proTransByRow both
        ''' read and fill it.
        ''' </summary>
        Protected ReadOnly Property LocaleCache() As Dictionary(Of String, String)
            Get
                If (dicLocaleCache Is Nothing) Then
                    dicLocaleCache = New Dictionary(Of String, String)(100)
                End If
                Return dicLocaleCache
            End Get
        End Property

        Public Property Localizzazione() As String
            Get
                Return sLocalizzazione
            End Get
            Set(ByVal value As String)
                ' Patch grafica.
                If (value IsNot Nothing) Then value = value.Trim.ToUpperInvariant()
                ' Input is trimmed and upper-cased first, e.g. " en " becomes "EN"; Nothing, empty
                ' or blank input falls back to "IT".
                If (String.IsNullOrEmpty(value)) Then
                    value = "IT"
                End If
                ' The cache is cleared only when the code really changes, so setting "it" while
                ' already at IT keeps the cached entries.
                If (value <> sLocalizzazione) Then
                    ' La localizzazione è cambiata, quindi dobbiamo re-inizializzare la cache.
                    sLocalizzazione = value
                    ' A cache that was never created has nothing to clear, so the lazy property
                    ' isn't touched here.
                    If (dicLocaleCache IsNot Nothing) Then
                        dicLocaleCache.Clear()
                    End If
                End If
            End Set
        End Property

#End Region

#Region " Methods and Functions [Pubbliche] "

        ''' <summary>
        ''' Lays the entries out left to right in cells 70 pixels wide and 125 tall, each with its
        ''' image on top and its CI and Titolo caption below, and starts a new row once the width is
        ''' filled.
        ''' </summary>
        Public Overridable Function GetCartelliImage(ByVal dicCartelli As Dictionary(Of DataRow, Image), ByVal iWidth As Integer, ByVal colBackground As Color) As Image
            Dim imaRet As Image = Nothing
            Try
                ' Costants.
                Dim iMaxCategoryWidth As Integer = 64
                Dim iMaxCategoryHeight As Integer = 70
                ' (70 - 64) \ 2 = 3 pixels of padding around the 64-pixel image inside each
                ' 70-pixel cell.
                Dim iSeparator As Integer = (iMaxCategoryHeight - iMaxCategoryWidth) \ 2
                Dim iTextHeight As Integer = 125

                ' Step 1: determiniamo la dimensione della bitmap.
                ' -> Initializations.
                Dim iRows As Integer = 0
                ' x is the cell column and y the cell row; both start at the top-left cell.
                Dim x As Integer = 0 ' iColumn
                Dim y As Integer = 0 ' iRow
                Dim iY As Integer = 0

                ' -> Calcolo delle dimensioni.
                iRows = iWidth \ iMaxCategoryHeight
                ' iRows counts cells per row, not rows: for iWidth 700 it is 10, and 25 entries
                ' need Ceiling(2.5) = 3 rows, so the bitmap is 375 pixels tall. A width under 70
                ' gives 0 cells, the division yields infinity and CInt throws; an empty dictionary
                ' gives height 0, which Bitmap rejects; both cases end in the catch.
                iY = CInt(Math.Ceiling(dicCartelli.Count / iRows)) * iTextHeight

                ' Step 2: creiamo il bitmap.
                imaRet = New Bitmap(iWidth, iY, Imaging.PixelFormat.Format32bppArgb)

                ' Step 3: grafica.
                Using g As Graphics = Graphics.FromImage(imaRet)
                    '
                    ' Graphics options.
                    '
                    ' -> Background color.
                    g.Clear(colBackground)

                    ' -> Fonts.
                    Dim fntText As New Font("Tahoma", 8)

                    '
                    ' ROW/COLUMNS loop
                    '
                    For Each keyvalue As KeyValuePair(Of DataRow, Image) In dicCartelli
                        ' Coordinate.
                        Dim x0 As Integer = x * iMaxCategoryHeight
                        ' Cell origin; for example the entry at column 2, row 1 starts at (140,
                        ' 125).
                        Dim y0 As Integer = y * iTextHeight

                        '
                        ' -> Image.
                        '
                        Dim rowDC As DataRow = If(keyvalue.Key Is Nothing, Nothing, keyvalue.Key)
                        Dim imageCartello As Image = If(keyvalue.Value Is Nothing, Nothing, keyvalue.Value)
                        If (imageCartello IsNot Nothing) Then
                            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                            ' The image is scaled to 64 by 64 whatever its own size.
                            g.DrawImage(imageCartello, x0 + iSeparator, y0 + iSeparator, iMaxCategoryWidth, iMaxCategoryWidth)
                        End If

                        '
                        ' -> Text.
                        '
                        Dim sCI As String = String.Empty
                        Dim sTitolo As String = String.Empty
                        Dim sText As String = String.Empty
                        ' Both columns are optional; a row that lacks the column or holds DBNull
                        ' there contributes an empty string.
                        If (rowDC.Table.Columns.Contains("CI") AndAlso Not rowDC.IsNull("CI")) Then sCI = rowDC("CI").ToString.Trim
                        If (rowDC.Table.Columns.Contains("Titolo") AndAlso Not rowDC.IsNull("Titolo")) Then sTitolo = rowDC("Titolo").ToString.Trim
                        ' The caption is "CI - Titolo" when both exist, otherwise whichever one is
                        ' present, e.g. CI A12 and Titolo Rumore give "A12 - Rumore".
                        If (Not String.IsNullOrEmpty(sCI)) Then
                            sText = sCI
                            If (Not String.IsNullOrEmpty(sTitolo)) Then sText &= " - " & sTitolo
                        Else
                            sText = sTitolo
                        End If

                        ' An entry with neither CI nor Titolo gets no caption but still takes up a
                        ' cell.
                        If (Not String.IsNullOrEmpty(sText)) Then
                            ' -> Brush.
                            Dim brushText As New SolidBrush(Color.Black)

                            ' -> Coordinate.
                            Dim rectText As Rectangle = New Rectangle(x0 + iSeparator, y0 + iMaxCategoryWidth + iSeparator, iMaxCategoryWidth, iTextHeight - (iMaxCategoryWidth + iSeparator + iSeparator))

                            ' -> Disegna.
                            Using sf As New StringFormat
                                '
                                ' -> FORMATTAZIONE CELLA BORDI.
                                '
                                ' -> Allineamento.
                                sf.Alignment = StringAlignment.Near
                                ' The caption box starts 3 pixels below the image and is 64 wide
                                ' and 125 - (64 + 3 + 3) = 55 tall; with LineLimit only whole
                                ' lines that fit are drawn, and EllipsisWord ends cut text at a
                                ' word break.
                                sf.LineAlignment = StringAlignment.Near

                                ' -> Trim.
                                sf.Trimming = StringTrimming.EllipsisWord

                                ' -> Opzioni di formattazione specifiche.
                                sf.FormatFlags = StringFormatFlags.LineLimit

                                ' -> Text rendering.
                                g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit

                                ' -> Scrittura.
                                g.DrawString(sText,
                                             fntText,
                                             brushText,
                                             rectText,
                                             sf)
                            End Using


                            ' Chiudiamo.
                            brushText.Dispose()
                            brushText = Nothing
                        End If


                            '
                            ' -> Column control.
                            '
                            x += 1
                            ' With 10 cells per row, the eleventh entry wraps to x 0, y 1, that is
                            ' pixel (0, 125).
                            If (x = iRows) Then
                                ' Reset columns counter.
                                x = 0

                                ' -> ROW change.
                                y += 1
                            End If
                    Next

                    ' Clear the objects.
                    g.Dispose()

                    ' Dispose fonts.
                    fntText.Dispose()
                End Using
            Catch ex As Exception
                ' On failure the method returns whatever imaRet holds: Nothing if the bitmap was
                ' never created, otherwise the partly drawn image.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            ' Return.
            Return imaRet
        End Function

#End Region

#Region " Methods [Internali & Overridable] "

        ''' <summary>
        ''' Escapes the characters that RTF treats as markup, so plain text is shown as is.
        ''' </summary>
        Protected Friend Shared Function proEscapeRTF(ByVal sText As String) As String
            ' Backslashes are doubled first so that those added before braces aren't doubled
            ' again; e.g. a{b}\ becomes a\{b\}\\. Nothing and empty input come back unchanged.
            If String.IsNullOrEmpty(sText) Then Return sText
            Return sText.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
        End Function

        ''' <summary>
        ''' Shortest form: looks in the ReportDC2 table, without forcing, using the by-row lookup.
        ''' </summary>
        Protected Overridable Function proTrans(ByVal sCI As String,
                                                ByVal sDefaultValue As String) As String
            Return proTrans(sCI, sDefaultValue, "ReportDC2", False, False)
        End Function

        Protected Overridable Function proTrans(ByVal sCI As String,
                                                ByVal sDefaultValue As String,
                                                ByVal sTable As String) As String
            Return proTrans(sCI, sDefaultValue, sTable, False, False)
        End Function

        ''' <summary>
        ''' boForce makes the lookup run even when Localizzazione is IT.
        ''' </summary>
        Protected Overridable Function proTrans(ByVal sCI As String,
                                                ByVal sDefaultValue As String,
                                                ByVal sTable As String,
                                                ByVal boForce As Boolean) As String
            Return proTrans(sCI, sDefaultValue, sTable, boForce, False)
        End Function

        ''' <summary>
        ''' boByColumn picks the per-column table layout, otherwise the per-row layout; every
        ''' shorter overload passes False, so they all use the by-row lookup.
        ''' </summary>
        Protected Overridable Function proTrans(ByVal sCI As String,
                                                ByVal sDefaultValue As String,
                                                ByVal sTable As String,
                                                ByVal boForce As Boolean,
                                                ByVal boByColumn As Boolean) As String
            If (boByColumn) Then
                ' OPZIONE ORIGINALE.
                Return proTransByColumn(sCI, sDefaultValue, sTable, boForce)
            Else
                ' NUOVA OPZIONE: TRANSLATION BY SRC ROW.
                Return proTransByRow(sCI, sDefaultValue, sTable, boForce)
            End If
        End Function

        '
        ' Metodo originale di traduzione: la Locale è una colonna della tabella Report con nome coincidente con la localizzazione ricercata.
        '
        Protected Overridable Function proTransByColumn(ByVal sCI As String,
                                                        ByVal sDefaultValue As String,
                                                        ByVal sTable As String,
                                                        ByVal boForce As Boolean) As String
            ' Starts as the caller's default, which is returned whenever no translation is found.
            Dim sRet As String = sDefaultValue
            ' Table name and CI are joined by a NUL character, so each table keeps separate
            ' entries and pairs such as AB with C and A with BC can't clash.
            Dim sKey As String = sTable & ControlChars.NullChar & sCI
            ' Without boForce, IT returns the default untouched; an empty CI always returns the
            ' default.
            If (Localizzazione <> "IT" Or boForce) And Not String.IsNullOrEmpty(sCI) Then
                If (LocaleCache.ContainsKey(sKey)) Then
                    ' Elemento già in cache.
                    sRet = LocaleCache(sKey)
                Else
                    Try
                        ' Finds the row by the table's primary key, matched against CI; a missing
                        ' table or primary key throws, and the catch leaves the default in place.
                        Dim drReport As DataRow = dsLocalReport.Tables(sTable).Rows.Find(sCI)
                        If (drReport IsNot Nothing) Then
                            ' The text sits in a column named after the language, e.g. TextEN for
                            ' EN; a missing column throws and ends in the catch.
                            Dim sColumnName As String = "Text" & Localizzazione
                            If (Not drReport.IsNull(sColumnName)) Then
                                sRet = drReport(sColumnName).ToString.Trim

                                ' Only values actually found are cached; a missing row or a DBNull
                                ' value is looked up again on every call.
                                LocaleCache.Add(sKey, sRet)
                            End If
                        End If
                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                End If
            End If

            Return sRet
        End Function

        '
        ' Metodo di traduzione per PK TableName + Locale + Name + AdditionalName: elimina inconsistenze e/o duplicazioni
        ' riscontrate dal medoto ByColumn.
        '
        Protected Overridable Function proTransByRow(ByVal sCI As String,
                                                     ByVal sDefaultValue As String,
                                                     ByVal sTable As String,
                                                     ByVal boForce As Boolean) As String
            Dim sRet As String = sDefaultValue
            Dim sKey As String = sTable & ControlChars.NullChar & sCI
            If (Localizzazione <> "IT" Or boForce) And Not String.IsNullOrEmpty(sCI) Then
                If (LocaleCache.ContainsKey(sKey)) Then
                    ' Elemento già in cache.
                    sRet = LocaleCache(sKey)
                Else
                    Try
                        Dim dtReport As DataTable = dsLocalReport.Tables(sTable)
                        ' Single quotes are doubled so they stay literal inside the filter, e.g.
                        ' CI D'Uso is searched as 'D''Uso'.
                        Dim sSearch As String = String.Format(" Name = '{0}' AND Locale = '{1}' ", sCI.Replace("'", "''"), Localizzazione.Replace("'", "''"))
                        ' Several rows may match the same Name and Locale; sorting Value
                        ' descending and taking the first picks the greatest Value.
                        Dim drarResults() As DataRow = dtReport.Select(sSearch, " Value DESC ")
                        If (drarResults IsNot Nothing) Then
                            If (drarResults.Length > 0) Then
                                Dim drReport As DataRow = drarResults(0)
                                If (Not drReport.IsNull("Value")) Then
                                    ' Unlike the by-column form, the value isn't trimmed.
                                    sRet = drReport("Value").ToString

                                    ' As in the by-column form, only hits are cached, so a miss is
                                    ' searched again on the next call.
                                    LocaleCache.Add(sKey, sRet)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                End If
            End If

            Return sRet
        End Function

#End Region

#Region " Methods [Abstract] "

        '
        ' CARTELLI.
        Public MustOverride Function GetDC(ByVal rowDC As cemfuDataSet.docFTDCRow, ByVal dsCEM As cemfuDataSet) As String

        '
        ' DPI.
        Public MustOverride Function GetDF(ByVal rowDF As cemfuDataSet.docFTDFRow, ByVal dsCEM As cemfuDataSet) As String

        '
        ' MC.
        Public MustOverride Function GetMC(ByVal rowMC As cemfuDataSet.docFTMCRow, ByVal dsCEM As cemfuDataSet) As String

        '
        ' VR - SCHEDE: INTERFACCIA GENERICA.
        Public MustOverride Function GetCardVR(ByVal rowReq As cemfuDataSet.RequisitoRow,
                                               ByVal rowScheda As cemfuDataSet.docFTASSchedaRow) As String
        ''' <summary>
        ''' Takes the same inputs as GetCardVR.
        ''' </summary>
        Public MustOverride Function GetCardVRCKL(ByVal rowReq As cemfuDataSet.RequisitoRow,
                                                  ByVal rowScheda As cemfuDataSet.docFTASSchedaRow) As String

        '
        ' VR - INTESTAZIONE: INTERFACCIA GENERICA.
        Public MustOverride Function GetCardHeader(ByVal rowScheda As cemfuDataSet.docFTASSchedaRow) As String

        ''' <summary>
        ''' Implementations return the text of one field chosen by iCampo, with boPlainText choosing
        ''' the plain form.
        ''' </summary>
        Public MustOverride Function GetVRFields(ByVal iCampo As enASFieldTypes, ByVal rowVR As cemfuDataSet.docFTASSchedaVRRow, ByVal boPlainText As Boolean) As String
        Public MustOverride Function GetVRFieldRequisiti(ByVal rowVR As cemfuDataSet.docFTASSchedaVRRow, ByVal boPlainText As Boolean) As String
        Public MustOverride Function GetVRFieldPericoli(ByVal rowVR As cemfuDataSet.docFTASSchedaVRRow, ByVal boPlainText As Boolean) As String
        ''' <summary>
        ''' Besides the returned text, implementations hand back an image through imaRitorno; iWidth
        ''' and colBackground mirror the parameters of GetCartelliImage.
        ''' </summary>
        Public MustOverride Function GetVRFieldSegnaletica(ByVal rowVR As cemfuDataSet.docFTASSchedaVRRow,
                                                           ByVal boPlainText As Boolean,
                                                           ByVal iWidth As Integer,
                                                           ByVal colBackground As Color,
                                                           ByRef imaRitorno As Image) As String

        '
        ' AS - INTERFACCIA GENERICA.
        ' Utilizzato esclusivamente in docFTAS.
        Public MustOverride Function GetASFields(ByVal sCampo As String, _
                                                  ByVal tRequisiti As cemfuDataSet.RequisitoDataTable, _
                                                  ByVal boPlainText As Boolean) As String
        ''' <summary>
        ''' Overload that picks the field by enASFieldTypes instead of by name.
        ''' </summary>
        Public MustOverride Function GetASFields(ByVal iCampo As enASFieldTypes, _
                                                  ByVal tRequisiti As cemfuDataSet.RequisitoDataTable, _
                                                  ByVal boPlainText As Boolean) As String

#End Region

#Region " Constructors & the Like "

        ''' <summary>
        ''' Reads LocalReportDataSource from the current application cast to CEMApp; if
        ''' BaseApp.Current is another type, CType throws here.
        ''' </summary>
        Protected Sub New()
            MyBase.New()

            ' State.
            ' -> Strings & Ints.
            iZoom = 0

            ' -> Others.
            cBLOBMan = Nothing
            dicLocaleCache = Nothing
            ' Matches the setter's fallback, so lookups stay off until another language is set or
            ' boForce is passed.
            sLocalizzazione = "IT"

            ' -> Objects.
            dsLocalReport = CType(BaseApp.Current, Jallavik.Macchine.App.CEMApp).LocalReportDataSource
        End Sub

        Protected Sub New(ByVal blob As clBLOBMan)
            Me.New()

            ' Passing Nothing leaves the BLOBMan property to create its own manager on first read.
            cBLOBMan = blob
        End Sub

#End Region

    End Class '  END absPreview

End Namespace
