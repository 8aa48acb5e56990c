' Renders one field row in two forms: as RTF text for export and as a bitmap painted into a grid
' cell. The row's upper-cased Tipo picks the branch in proGetFieldFormattedValue,
' PaintRendererDelegate and SuggestedHeightProviderDelegate alike: CAR uses linked norCartello
' rows, REQ Requisito rows, PER norPericolo rows, STI an estimate value, and EDI either Valore
' text or relRTFAllegato attachments. The list helpers read all linked rows from the row's own
' typed DataSet and feed both the text builder and the image builders. Estimate values go through
' parsers cached per format in dicStimaParser. Most failures are logged or turned into empty
' output rather than thrown.
Imports System.Text, System.Drawing, System.Windows.Forms
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core.UI.Interfaces

Namespace Export.RTF

  Public Class clVRSchedaARCampoPreviewRTF(Of TDataRow As Datasets.cemfuDataSet.docFTVRSchedaARCampoRow)
    Inherits absPreviewRTF(Of TDataRow)

    Public Sub New()
      MyBase.New
    End Sub 'New

    ''' <summary>
    ''' Side in pixels of each sign thumbnail in the CAR grid; a grid cell is this plus 6 wide and
    ''' plus 70 high, so 70 by 134.
    ''' </summary>
    Public Const SIGN_SIDE As Integer = 64
    ''' <summary>
    ''' Inset in pixels of a sign thumbnail and its label from the top-left corner of its grid cell.
    ''' </summary>
    Public Const SIGN_MARGIN As Integer = 3
    ''' <summary>
    ''' Side in pixels of each attachment preview in the EDI grid; with PIC_LABEL_HG and 6 pixels of
    ''' padding a cell is 156 wide and 184 high.
    ''' </summary>
    Public Const PIC_SIDE As Integer = 150
    ''' <summary>
    ''' Height in pixels of the caption box drawn under each attachment preview.
    ''' </summary>
    Public Const PIC_LABEL_HG As Integer = 28

    Public Overrides ReadOnly Property LocaleTableName() As String
      Get
        Return String.Empty
      End Get
    End Property

    ''' <summary>
    ''' One field of a risk assessment card as RTF (see proGetFieldFormattedValue).
    ''' </summary>
    Public Overrides Function ToFormattedString(ByVal rowSource As TDataRow) As String
        Dim sb As New System.Text.StringBuilder(1024)
        ' Header and Footer are written only when there is no Parent, so a nested renderer
        ' contributes just its body to the parent's document.
        If Parent Is Nothing Then sb.Append(Header)
        Try
            ' A missing row is the only error that reaches this catch, because
            ' proGetFieldFormattedValue turns its own failures into an empty string.
            If rowSource Is Nothing Then Throw New ArgumentNullException("rowSource")
            sb.Append(Me.proGetFieldFormattedValue(rowSource))
        Catch ex As Exception When Parent Is Nothing
            proAppendException(sb, ex)
        Finally
            If Parent Is Nothing Then sb.Append(Footer)
        End Try
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Lazily created cache of estimate parsers keyed by upper-cased format. One instance is shared
    ''' by every row of that format, so each caller sets Source right before using it.
    ''' </summary>
    Private dicStimaParser As Dictionary(Of String, IStimaParser) = Nothing

    ''' <summary>
    ''' Returns the cached parser for sFormat, or creates and caches one for formats starting with
    ''' "IB" or "ST". Any other format yields Nothing and is never cached, so it is checked again on
    ''' each call. Callers pass an upper-cased string, never Nothing, so the prefix test is
    ''' case-sensitive against upper case.
    ''' </summary>
    Default Public ReadOnly Property StimaParser(ByVal sFormat As String) As IStimaParser
      Get
        Dim iRet As IStimaParser = Nothing

        ' A failed lookup leaves iRet as Nothing, which sends control to the creation branch
        ' below; a missing or empty dictionary does the same.
        If dicStimaParser IsNot Nothing AndAlso _
         dicStimaParser.Count > 0 AndAlso _
         Not dicStimaParser.TryGetValue(sFormat, iRet) Then
          iRet = Nothing
        End If
        If iRet Is Nothing Then
          If sFormat.StartsWith("IB") Or sFormat.StartsWith("ST") Then
            iRet = New UI.clISOStimaParser
          End If
          If iRet IsNot Nothing Then
            If dicStimaParser Is Nothing Then
              dicStimaParser = New Dictionary(Of String, IStimaParser)
            End If
            ' Add cannot collide here because the lookup above already missed for this key.
            dicStimaParser.Add(sFormat, iRet)
          End If
        End If
        Return iRet
      End Get
    End Property

    ''' <summary>
    ''' Row height for the grid, matched to the images PaintRendererDelegate draws: 134 equals one
    ''' CAR row of cells (SIGN_SIDE + 70) and 184 equals one EDI row (PIC_SIDE + PIC_LABEL_HG + 6).
    ''' Types not listed keep the default 22. Any failure logs and returns 22.
    ''' </summary>
    Public Function SuggestedHeightProviderDelegate(ByVal sender As TDataRow, ByVal iCurrentWidth As Integer) As Integer
      Dim iRet As Integer = 22
      Try
        If sender Is Nothing Then Throw New ArgumentNullException("sender")
        ' A null Tipo becomes an empty string, which matches no case and keeps 22.
        Select Case If(sender.IsTipoNull, String.Empty, sender.Tipo.ToUpperInvariant)
          Case "CAR"
            iRet = 134
          Case "REQ"
            ' One 22-pixel line per relation row: three linked requirements give 66. With none the
            ' height stays 22 rather than dropping to zero.
            Dim iFootPrints As Integer = sender.GetrelARCampoRequisitoRows.Length
            If iFootPrints > 0 Then
              iRet *= iFootPrints
            End If
          Case "STI"
            ' A present Valore gets the room for the estimate image; a null one keeps the
            ' single-line height.
            iRet = If(sender.IsValoreNull, 22, 180)
          Case "PER"
            ' Same rule as REQ: 22 pixels per linked hazard relation row, for example 4 rows give
            ' 88.
            Dim iFootPrints As Integer = sender.GetrelARCampoPericoloRows.Length
            If iFootPrints > 0 Then
              iRet *= iFootPrints
            End If
          Case "EDI"
            Dim ar As Datasets.cemfuDataSet = CType(sender.Table.DataSet, Datasets.cemfuDataSet)
            ' Same filter as proGetFieldPictures, so the height is raised to one picture row only
            ' when that method would find attachments.
            Dim sCriteria As String = String.Format(" GUIDP_RTFField = '{0}' ", sender.GUID)
            Dim rows() As Datasets.cemfuDataSet.relRTFAllegatoRow = CType(ar.relRTFAllegato.Select(sCriteria, " Ordine ASC, DS ASC "), Datasets.cemfuDataSet.relRTFAllegatoRow())
            If      rows IsNot Nothing AndAlso _
                    rows.Length > 0 Then
                iret = 184
            End If
        End Select
      Catch ex As Exception
        iRet = 22
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return iRet
    End Function

    ''' <summary>
    ''' Paints the field's image over the whole cell and reports whether it did. It returns False
    ''' when Tipo is unknown, the value or links are empty, no parser matches the format, or an
    ''' error occurs. The background matches the cell's normal or selected colour, so the bitmap
    ''' blends with the grid.
    ''' </summary>
    Public Function PaintRendererDelegate(ByVal sender As TDataRow, _
                                          ByVal graphics As Graphics, _
                                          ByVal cellBounds As Rectangle, _
                                          ByVal cellState As DataGridViewElementStates,
                                          ByVal cellStyle As DataGridViewCellStyle) As Boolean
      Dim boRet As Boolean = False
      Try
        If sender Is Nothing Then Throw New ArgumentNullException("sender")
        Dim sTipo As String = If(sender.IsTipoNull, String.Empty, sender.Tipo.ToUpperInvariant)
        Dim sFormat As String = If(sender.IsFormatoNull, String.Empty, sender.Formato.ToUpperInvariant)
        ' Selection is read from the state flags so the generated bitmap is filled with
        ' SelectionBackColor while the row is selected.
        Dim boSel As Boolean = ((cellState And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected)
        Dim iBMP As Image = Nothing
        Select Case sTipo
          Case "CAR"
            iBMP = proGetFieldSignsImage(sender, cellBounds.Size, If(Not boSel, cellStyle.BackColor, cellStyle.SelectionBackColor))
          Case "REQ"
            iBMP = proGetFieldRESSsImage(sender, cellBounds.Size, If(Not boSel, cellStyle.BackColor, cellStyle.SelectionBackColor))
          Case "STI"
            ' An empty or null Valore draws nothing, so the method returns False for it.
            If Not sender.IsValoreNull AndAlso Not String.IsNullOrEmpty(sender.Valore) Then
              Dim iStimaParser = Me.StimaParser(sFormat)
              If iStimaParser IsNot Nothing Then
                ' The shared parser must get this row's value before ToImage, since the previous
                ' row may have set it.
                iStimaParser.Source = sender.Valore
                iBMP = iStimaParser.ToImage(cellBounds.Size, If(Not boSel, cellStyle.BackColor, cellStyle.SelectionBackColor))
              End If
            End If
          Case "PER"
            iBMP = proGetFieldHazardsImage(sender, cellBounds.Size, If(Not boSel, cellStyle.BackColor, cellStyle.SelectionBackColor))
          Case "EDI"
            iBMP = proGetFieldPicturesImage(sender, cellBounds.Size, If(Not boSel, cellStyle.BackColor, cellStyle.SelectionBackColor))
        End Select
        If iBMP IsNot Nothing Then
          ' The bitmap was built at cellBounds.Size, so drawing it into cellBounds does not
          ' rescale it.
          graphics.DrawImage(iBMP, cellBounds)
          ' The image helpers hand ownership of a new bitmap to the caller, so it is released here
          ' right after drawing.
          iBMP.Dispose()
          boRet = True
        End If
      Catch ex As Exception
        boRet = False
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return boRet
    End Function

    ''' <summary>
    ''' Builds the plain text or RTF body for one field, one line per linked item, with
    ''' proAppendLine placed between lines and never after the last. An item line is "CI - Titolo"
    ''' when both are present, otherwise whichever one exists; items with neither are skipped. For
    ''' example CI "A1" with Titolo "Guard" gives "A1 - Guard". An unknown Tipo, no content or any
    ''' exception gives an empty string.
    ''' </summary>
    Protected Overridable Function proGetFieldFormattedValue(ByVal rowSource As TDataRow) As String
      Dim sbRet As StringBuilder = Nothing
      Try
        If rowSource Is Nothing Then Throw New ArgumentNullException("rowSource")
        Dim sTipo As String = If(rowSource.IsTipoNull, String.Empty, rowSource.Tipo.ToUpperInvariant)
        Dim sFormat As String = If(rowSource.IsFormatoNull, String.Empty, rowSource.Formato.ToUpperInvariant)
        Select Case sTipo
          Case "EDI"
            If Not rowSource.IsValoreNull AndAlso Not String.IsNullOrEmpty(rowSource.Valore) Then
              ' RTF content is passed through as stored; any other format gets a proAppendLine
              ' after the text.
              If sFormat = "RTF" Then
                sbRet = New StringBuilder(rowSource.Valore)
              Else
                sbRet = New StringBuilder(rowSource.Valore)
                proAppendLine(sbRet)
              End If

            End If
          Case "CAR"
            ' Pictures are not needed for text, so False skips decoding every sign's preview BLOB.
            Dim dicSigns As Dictionary(Of Datasets.cemfuDataSet.norCartelloRow, Drawing.Image) = proGetFieldSigns(rowSource, False)
            If dicSigns IsNot Nothing AndAlso _
             dicSigns.Count > 0 Then
              For Each row As Datasets.cemfuDataSet.norCartelloRow In dicSigns.Keys
                Dim sLine As String = String.Empty
                Dim sCI As String = If(row.IsCINull, String.Empty, row.CI.ToString)
                Dim sTitolo As String = If(row.IsTitoloNull, String.Empty, row.Titolo.ToString)
                If Not String.IsNullOrEmpty(sCI) AndAlso Not String.IsNullOrEmpty(sTitolo) Then
                  sLine = String.Format("{0} - {1}", sCI, sTitolo)
                ElseIf Not String.IsNullOrEmpty(sCI) Then
                  sLine = sCI
                ElseIf Not String.IsNullOrEmpty(sTitolo) Then
                  sLine = sTitolo
                End If
                If Not String.IsNullOrEmpty(sLine) Then
                  ' The first line starts the builder, so a field whose items all lack CI and
                  ' Titolo stays Nothing and ends as an empty string.
                  If sbRet Is Nothing Then
                    sbRet = New StringBuilder(sLine)
                  Else
                    proAppendLine(sbRet)
                    sbRet.Append(sLine)
                  End If
                End If
              Next
            End If
          Case "STI"
            If Not rowSource.IsValoreNull AndAlso Not String.IsNullOrEmpty(rowSource.Valore) Then
              ' Format selects the parser; a format with no parser leaves the field empty.
              Dim iStimaParser = Me.StimaParser(sFormat)
              If iStimaParser IsNot Nothing Then
                iStimaParser.Source = rowSource.Valore
                ' The parser produces the RTF itself, so its output is not split into lines here.
                sbRet = New StringBuilder(iStimaParser.ToFormattedString("RTF"))
              End If
            End If
          Case "REQ"
            ' Rows come back already sorted by relation Ordine, with NodoSX as the fallback key.
            Dim RESSList() As Datasets.cemfuDataSet.RequisitoRow = proGetFieldRESSs(rowSource)
            If RESSList IsNot Nothing AndAlso _
             RESSList.Count > 0 Then
              For Each row As Datasets.cemfuDataSet.RequisitoRow In RESSList
                Dim sLine As String = String.Empty
                Dim sCI As String = If(row.IsCINull, String.Empty, row.CI.ToString)
                Dim sTitolo As String = If(row.IsTitoloNull, String.Empty, row.Titolo.ToString)
                If Not String.IsNullOrEmpty(sCI) AndAlso Not String.IsNullOrEmpty(sTitolo) Then
                  sLine = String.Format("{0} - {1}", sCI, sTitolo)
                ElseIf Not String.IsNullOrEmpty(sCI) Then
                  sLine = sCI
                ElseIf Not String.IsNullOrEmpty(sTitolo) Then
                  sLine = sTitolo
                End If
                If Not String.IsNullOrEmpty(sLine) Then
                  If sbRet Is Nothing Then
                    sbRet = New StringBuilder(sLine)
                  Else
                    proAppendLine(sbRet)
                    sbRet.Append(sLine)
                  End If
                End If
              Next
            End If
          Case "PER"
            ' Ordered the same way as requirements, by relation Ordine or the hazard's NodoSX.
            Dim hazardList() As Datasets.cemfuDataSet.norPericoloRow = proGetFieldHazards(rowSource)
            If hazardList IsNot Nothing AndAlso _
             hazardList.Count > 0 Then
              For Each row As Datasets.cemfuDataSet.norPericoloRow In hazardList
                Dim sLine As String = String.Empty
                Dim sCI As String = If(row.IsCINull, String.Empty, row.CI.ToString)
                Dim sTitolo As String = If(row.IsTitoloNull, String.Empty, row.Titolo.ToString)
                If Not String.IsNullOrEmpty(sCI) AndAlso Not String.IsNullOrEmpty(sTitolo) Then
                  sLine = String.Format("{0} - {1}", sCI, sTitolo)
                ElseIf Not String.IsNullOrEmpty(sCI) Then
                  sLine = sCI
                ElseIf Not String.IsNullOrEmpty(sTitolo) Then
                  sLine = sTitolo
                End If
                If Not String.IsNullOrEmpty(sLine) Then
                  If sbRet Is Nothing Then
                    sbRet = New StringBuilder(sLine)
                  Else
                    proAppendLine(sbRet)
                    sbRet.Append(sLine)
                  End If
                End If
              Next
            End If
        End Select
      Catch ex As Exception
        ' Any failure while building text yields an empty field instead of partial output.
        sbRet = Nothing
      End Try
      If sbRet IsNot Nothing Then Return sbRet.ToString
      Return String.Empty
    End Function

    ''' <summary>
    ''' Collects the signs linked to this field through relARCampoCartello rows, sorted as described
    ''' below, as keys of a dictionary. When boPictures is True each value is the decoded Anteprima
    ''' of the sign's fraBLOBRow, else Nothing. The caller owns those images and must dispose them.
    ''' Returns Nothing when there are no linked signs or on any error.
    ''' </summary>
    Protected Function proGetFieldSigns(ByVal rowSource As TDataRow, ByVal boPictures As Boolean) As Dictionary(Of Datasets.cemfuDataSet.norCartelloRow, Drawing.Image)
      Dim dicRet As Dictionary(Of Datasets.cemfuDataSet.norCartelloRow, Drawing.Image) = Nothing
      Dim enumSigns As IOrderedEnumerable(Of Datasets.cemfuDataSet.norCartelloRow)
      Try
        Dim dtStation As Datasets.cemfuDataSet.norCartelloDataTable = CType(rowSource.Table.DataSet, Datasets.cemfuDataSet).norCartello
        ' Deleted rows are filtered out first because reading their columns, such as GUID in the
        ' join, throws.
        Dim enumCartelli = From car In dtStation _
                     Where car.RowState <> DataRowState.Deleted _
                     Select car
        ' The join yields a sign once per relation row that points to it, so a sign linked twice
        ' appears twice here.
        Dim enumRELCartelli = From car In enumCartelli _
                     Join rel In rowSource.GetrelARCampoCartelloRows _
                     On car.GUID Equals rel.GUID_norCartello _
                     Select car

        ' The sort key is the Ordine of the sign's first relation row to this field. When that is null or 0, the
        ' sign's NodoSX is used, and 0 when both are null. OrderBy is stable, so equal keys keep
        ' the join order.
        Dim enumSignsData = enumRELCartelli.OrderBy(Function(car As Datasets.cemfuDataSet.norCartelloRow)
                                                      Dim iOrdine As Integer = 0
                                                      Dim rels() As Datasets.cemfuDataSet.relARCampoCartelloRow = rowSource.GetrelARCampoCartelloRows.Where(Function(rel) rel.GUID_norCartello.Equals(car.GUID)).ToArray
                                                      If rels IsNot Nothing AndAlso _
                                                         rels.Count > 0 AndAlso _
                                                         Not rels(0).IsOrdineNull Then
                                                        iOrdine = rels(0).Ordine
                                                      End If
                                                      If iOrdine = 0 Then
                                                        iOrdine = If(car.IsNodoSXNull, 0, car.NodoSX)
                                                      End If
                                                      Return iOrdine
                                                    End Function)

        enumSigns = enumSignsData

        ' Count runs the ordered query once and the loop below runs it again.
        If enumSigns IsNot Nothing AndAlso _
           enumSigns.Count > 0 Then
          ' Capacity is sized from the count before duplicates are removed, so it is never too
          ' small.
          dicRet = New Dictionary(Of Datasets.cemfuDataSet.norCartelloRow, Drawing.Image)(enumSigns.Count + 1)
          For Each rowSign As Datasets.cemfuDataSet.norCartelloRow In enumSigns
            ' Duplicates from the join are dropped here, keeping the sign's first, lowest-ordered
            ' position.
            If Not dicRet.ContainsKey(rowSign) Then
              Dim iBMP As Image = Nothing
              If boPictures AndAlso _
               rowSign.fraBLOBRow IsNot Nothing Then
                With rowSign.fraBLOBRow
                  If Not .IsAnteprimaNull Then
                    ' BlobManager turns the stored preview bytes into an Image; null previews
                    ' leave the value Nothing, so no picture is drawn for that sign.
                    iBMP = BlobManager.ConvertToImage(.Anteprima)
                  End If
                End With
              End If
              dicRet.Add(rowSign, iBMP)
            End If
          Next
        End If
      Catch ex As Exception
        dicRet = Nothing
      End Try
      Return dicRet
    End Function

    ''' <summary>
    ''' Returns the non-deleted requirements linked to this field, sorted, as an array, or Nothing
    ''' when there are none or on error. Unlike proGetFieldSigns there is no de-duplication, so a
    ''' requirement with two relation rows appears twice, next to each other since both share the
    ''' key from the first relation row.
    ''' </summary>
    Protected Function proGetFieldRESSs(ByVal rowSource As TDataRow) As Datasets.cemfuDataSet.RequisitoRow()
      Dim arrRET As Datasets.cemfuDataSet.RequisitoRow() = Nothing
      Try
        Dim dtRequisito As Datasets.cemfuDataSet.RequisitoDataTable = CType(rowSource.Table.DataSet, Datasets.cemfuDataSet).Requisito
        Dim enumFieldsData = From req In dtRequisito _
                     Where req.RowState <> DataRowState.Deleted _
                     Join rel In rowSource.GetrelARCampoRequisitoRows _
                     On req.GUID Equals rel.GUID_Requisito _
                     Select req
        ' Key is the Ordine of the first matching relation row; a null or 0 Ordine falls back to
        ' the requirement's NodoSX, then 0. For example Ordine 5 gives 5, while a null Ordine with
        ' NodoSX 12 gives 12. OrderBy is stable, so ties keep join order.
        Dim enumFields As IOrderedEnumerable(Of Datasets.cemfuDataSet.RequisitoRow) = enumFieldsData.OrderBy(Function(req As Datasets.cemfuDataSet.RequisitoRow)
                                                                                                               Dim iOrdine As Integer = 0
                                                                                                               Dim rels() As Datasets.cemfuDataSet.relARCampoRequisitoRow = rowSource.GetrelARCampoRequisitoRows.Where(Function(rel) rel.GUID_Requisito.Equals(req.GUID)).ToArray
                                                                                                               If rels IsNot Nothing AndAlso _
                                                                                                                  rels.Count > 0 AndAlso _
                                                                                                                  Not rels(0).IsOrdineNull Then
                                                                                                                 iOrdine = rels(0).Ordine
                                                                                                               End If
                                                                                                               If iOrdine = 0 Then
                                                                                                                 iOrdine = If(req.IsNodoSXNull, 0, req.NodoSX)
                                                                                                               End If
                                                                                                               Return iOrdine
                                                                                                             End Function)

        ' Count forces the query; an empty result is returned as Nothing, not as an empty array.
        If enumFields IsNot Nothing AndAlso _
           enumFields.Count > 0 Then
          arrRET = enumFields.ToArray
        End If
      Catch ex As Exception
        arrRET = Nothing
      End Try
      Return arrRET
    End Function

    ''' <summary>
    ''' Same as proGetFieldRESSs but for norPericolo rows linked through relARCampoPericolo:
    ''' non-deleted, sorted by relation Ordine or NodoSX, Nothing when empty or on error.
    ''' </summary>
    Protected Function proGetFieldHazards(ByVal rowSource As TDataRow) As Datasets.cemfuDataSet.norPericoloRow()
      Dim arrRET As Datasets.cemfuDataSet.norPericoloRow() = Nothing
      Try
        Dim dtPericolo As Datasets.cemfuDataSet.norPericoloDataTable = CType(rowSource.Table.DataSet, Datasets.cemfuDataSet).norPericolo
        Dim enumFieldsData = From per In dtPericolo _
                   Where per.RowState <> DataRowState.Deleted _
                   Join rel In rowSource.GetrelARCampoPericoloRows _
                   On per.GUID Equals rel.GUID_norPericolo _
                   Select per
        ' A 0 Ordine is treated like null, so only a non-zero Ordine overrides the hazard's
        ' NodoSX.
        Dim enumFields As IOrderedEnumerable(Of Datasets.cemfuDataSet.norPericoloRow) = enumFieldsData.OrderBy(Function(per As Datasets.cemfuDataSet.norPericoloRow)
                                                                                                                Dim iOrdine As Integer = 0
                                                                                                                Dim rels() As Datasets.cemfuDataSet.relARCampoPericoloRow = rowSource.GetrelARCampoPericoloRows.Where(Function(rel) rel.GUID_norPericolo.Equals(per.GUID)).ToArray
                                                                                                                If rels IsNot Nothing AndAlso _
                                                                                                                   rels.Count > 0 AndAlso _
                                                                                                                   Not rels(0).IsOrdineNull Then
                                                                                                                  iOrdine = rels(0).Ordine
                                                                                                                End If
                                                                                                                If iOrdine = 0 Then
                                                                                                                  iOrdine = If(per.IsNodoSXNull, 0, per.NodoSX)
                                                                                                                End If
                                                                                                                Return iOrdine
                                                                                                              End Function)

        If enumFields IsNot Nothing AndAlso _
           enumFields.Count > 0 Then
          arrRET = enumFields.ToArray
        End If
      Catch ex As Exception
        arrRET = Nothing
      End Try

      Return arrRET
    End Function

    ''' <summary>
    ''' Collects the attachments of this field, ordered by Ordine and then DS, as dictionary keys,
    ''' with decoded preview images as values when boPictures is True. The caller owns and disposes
    ''' those images. Returns Nothing when there are none or on error.
    ''' </summary>
    Protected Function proGetFieldPictures(ByVal rowSource As TDataRow, ByVal boPictures As Boolean) As Dictionary(Of Datasets.cemfuDataSet.relRTFAllegatoRow, Drawing.Image)
      Dim dicRet As Dictionary(Of Datasets.cemfuDataSet.relRTFAllegatoRow, Drawing.Image) = Nothing
      Try
        Dim dsData As Datasets.cemfuDataSet = CType(rowSource.Table.DataSet, Datasets.cemfuDataSet)
        ' The field's GUID is formatted into a DataTable filter expression matching
        ' GUIDP_RTFField.
        Dim sCriteria As String = String.Format(" GUIDP_RTFField = '{0}' ", rowSource.GUID)
        ' DataTable.Select by default returns only current rows, so deleted attachments are left
        ' out without an explicit RowState test.
        Dim rows() As Datasets.cemfuDataSet.relRTFAllegatoRow = CType(dsData.relRTFAllegato.Select(sCriteria, " Ordine ASC, DS ASC "), Datasets.cemfuDataSet.relRTFAllegatoRow())
        If rows IsNot Nothing AndAlso _
           rows.Length > 0 Then
          dicRet = New Dictionary(Of Datasets.cemfuDataSet.relRTFAllegatoRow, Drawing.Image)(rows.Length + 1)
          For Each row As Datasets.cemfuDataSet.relRTFAllegatoRow In rows
            ' Each returned row is distinct, so this check only guards against the same row being
            ' added twice.
            If Not dicRet.ContainsKey(row) Then
              Dim iBMP As Image = Nothing
              If boPictures AndAlso _
               row.fraBLOBRow IsNot Nothing Then
                With row.fraBLOBRow
                  If Not .IsAnteprimaNull Then
                    iBMP = BlobManager.ConvertToImage(.Anteprima)
                  End If
                End With
              End If
              dicRet.Add(row, iBMP)
            End If
          Next
        End If
      Catch ex As Exception
        dicRet = Nothing
      End Try

      Return dicRet
    End Function

    ''' <summary>
    ''' Draws linked signs as a grid on a bitmap of exactly szSize, left to right then top to
    ''' bottom, each cell 70 by 134 with a 64-pixel thumbnail and a label box 64 by 64 below it.
    ''' Items whose row starts past the bottom are not drawn. The returned bitmap belongs to the
    ''' caller; the decoded thumbnails are always disposed in Finally.
    ''' </summary>
    Protected Function proGetFieldSignsImage(ByVal rowSource As TDataRow, ByVal szSize As Size, ByVal colBackGround As Color) As Drawing.Image
      Dim iBMPRET As Drawing.Image = Nothing
      Dim dic As Dictionary(Of Datasets.cemfuDataSet.norCartelloRow, Drawing.Image)
      Try
        dic = proGetFieldSigns(rowSource, True)
        If dic IsNot Nothing AndAlso dic.Count > 0 Then
          Dim iProductWidth As Integer = SIGN_SIDE + 6
          Dim iProductHeight As Integer = SIGN_SIDE + 70
          ' Integer division: a 300-pixel cell gives 4 columns. Narrower than 70 gives 0 columns,
          ' and the floating division on the next line then yields infinity, so CInt throws and
          ' the catch returns Nothing.
          Dim iTotalColumns As Integer = szSize.Width \ iProductWidth
          Dim iTotalRows As Integer = CInt(System.Math.Ceiling(dic.Count / iTotalColumns)) * iProductHeight
          Dim iCurrentColumn As Integer = 0
          Dim iCurrentRow As Integer = 0
          ' The bitmap is sized to the target area, not to the content, so extra rows are clipped.
          iBMPRET = New Bitmap(szSize.Width, szSize.Height)
          Using iGraph As Graphics = Graphics.FromImage(iBMPRET)
          iGraph.Clear(colBackGround)
          Using iFont As New Font("Tahoma", 8)
            Using iBrush As New SolidBrush(Color.Black)
              Using stringFormat As New StringFormat
                stringFormat.Alignment = StringAlignment.Near
                stringFormat.LineAlignment = StringAlignment.Near
                stringFormat.Trimming = StringTrimming.EllipsisWord
                stringFormat.FormatFlags = StringFormatFlags.LineLimit
                For Each keyValue As KeyValuePair(Of Datasets.cemfuDataSet.norCartelloRow, Drawing.Image) In dic
                  ' Worked position: with 4 columns the fifth sign lands at column 0, row 1, so iX
                  ' is 0 and iY is 134.
                  Dim iX As Integer = iCurrentColumn * iProductWidth
                  Dim iY As Integer = iCurrentRow * iProductHeight
                  ' Once a cell's row starts below the bitmap no later item can be visible, since
                  ' rows only grow.
                  If iY > szSize.Height Then Exit For
                  Dim currentProduct As Datasets.cemfuDataSet.norCartelloRow = keyValue.Key
                  Dim pic As Drawing.Image = keyValue.Value
                  If pic IsNot Nothing Then
                    iGraph.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    ' The thumbnail is scaled into a SIGN_SIDE square inset by SIGN_MARGIN;
                    ' bicubic interpolation keeps downscaled previews readable.
                    iGraph.DrawImage(pic, iX + SIGN_MARGIN, iY + SIGN_MARGIN, SIGN_SIDE, SIGN_SIDE)
                  End If
                  Dim sLine As String = String.Empty
                  Dim sCI As String = If(currentProduct.IsCINull, String.Empty, currentProduct.CI.ToString)
                  Dim sTitolo As String = If(currentProduct.IsTitoloNull, String.Empty, currentProduct.Titolo.ToString)
                  If Not String.IsNullOrEmpty(sCI) AndAlso Not String.IsNullOrEmpty(sTitolo) Then
                    sLine = String.Format("{0} - {1}", sCI, sTitolo)
                  ElseIf Not String.IsNullOrEmpty(sCI) Then
                    sLine = sCI
                  ElseIf Not String.IsNullOrEmpty(sTitolo) Then
                    sLine = sTitolo
                  End If
                  If Not String.IsNullOrEmpty(sLine) Then
                    ' Label starts SIGN_SIDE + SIGN_MARGIN below the cell top, 67 pixels, and is
                    ' 134 - 70 = 64 pixels tall; LineLimit with EllipsisWord keeps text inside
                    ' that box.
                    Dim iLabelRect = New Rectangle(iX + SIGN_MARGIN, iY + SIGN_SIDE + SIGN_MARGIN, SIGN_SIDE, iProductHeight - 70)
                    If iLabelRect.Top <= szSize.Height Then
                      iGraph.DrawString(sLine, iFont, iBrush, iLabelRect, stringFormat)
                    End If
                  End If
                  iCurrentColumn += 1
                  ' Wrapping to the next row when the column count is reached keeps every cell
                  ' within the computed columns.
                  If iCurrentColumn = iTotalColumns Then
                    iCurrentColumn = 0
                    iCurrentRow += 1
                  End If
                Next
              End Using
            End Using
          End Using
          End Using
        End If
      Catch ex As Exception
        iBMPRET = Nothing
        BaseApp.Current.GlobalLogger.Append(ex)
      Finally
        ' The thumbnails were only needed for drawing, so they are released whether drawing
        ' succeeded or failed.
        If dic IsNot Nothing Then
          For Each pic As Drawing.Image In dic.Values
            If pic IsNot Nothing Then pic.Dispose()
          Next
        End If
      End Try
      Return iBMPRET
    End Function

    ''' <summary>
    ''' Writes one wrapped text line per linked requirement, stacked from the top of a bitmap sized
    ''' szSize. Each line's height comes from MeasureString at the full width, and drawing stops
    ''' once the next start would be below the bitmap. Returns Nothing when there are no
    ''' requirements or on error, logging the error.
    ''' </summary>
    Protected Function proGetFieldRESSsImage(ByVal rowSource As TDataRow, ByVal szSize As Size, ByVal colBackGround As Color) As Drawing.Image
      Dim iBMPRET As Drawing.Image = Nothing
      Try
        Dim RESSList() As Datasets.cemfuDataSet.RequisitoRow = proGetFieldRESSs(rowSource)
        If RESSList IsNot Nothing AndAlso _
         RESSList.Count > 0 Then
          iBMPRET = New Bitmap(szSize.Width, szSize.Height)
          Using iGraph As Graphics = Graphics.FromImage(iBMPRET)
          Dim iCurY As Integer = 0
          iGraph.Clear(colBackGround)
          Using iFont As New Font("Tahoma", 8)
            Using iBrush As New SolidBrush(Color.Black)
              Using stringFormat As New StringFormat
                stringFormat.Alignment = StringAlignment.Near
                stringFormat.LineAlignment = StringAlignment.Near
                stringFormat.Trimming = StringTrimming.EllipsisWord
                stringFormat.FormatFlags = StringFormatFlags.LineLimit
                For Each itemnormREQS As Datasets.cemfuDataSet.RequisitoRow In RESSList
                  Dim sLine As String = String.Empty
                  Dim sCI As String = If(itemnormREQS.IsCINull, String.Empty, itemnormREQS.CI.ToString)
                  Dim sTitolo As String = If(itemnormREQS.IsTitoloNull, String.Empty, itemnormREQS.Titolo.ToString)
                  If Not String.IsNullOrEmpty(sCI) AndAlso Not String.IsNullOrEmpty(sTitolo) Then
                    sLine = String.Format("{0} - {1}", sCI, sTitolo)
                  ElseIf Not String.IsNullOrEmpty(sCI) Then
                    sLine = sCI
                  ElseIf Not String.IsNullOrEmpty(sTitolo) Then
                    sLine = sTitolo
                  End If
                  If Not String.IsNullOrEmpty(sLine) Then
                    ' Wrapping width is the bitmap width, so a long title takes several lines and
                    ' pushes the following lines down.
                    Dim iSize As SizeF = iGraph.MeasureString(sLine, iFont, szSize.Width, stringFormat)
                    Dim iRectText As New RectangleF(0, iCurY, iSize.Width, iSize.Height)
                    iGraph.DrawString(sLine, iFont, iBrush, iRectText, stringFormat)
                    ' The running Y is truncated to an integer after each line, so fractional line
                    ' heights can make lines slightly overlap.
                    iCurY = CInt(iCurY + iRectText.Height)
                    ' A line that starts inside but runs past the bottom is still drawn and
                    ' clipped; the loop ends only after it.
                    If iCurY > szSize.Height Then Exit For
                  End If
                Next
              End Using
            End Using
          End Using
          End Using
        End If
      Catch ex As Exception
        iBMPRET = Nothing
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return iBMPRET
    End Function

    ''' <summary>
    ''' Same vertical text layout as proGetFieldRESSsImage, applied to the sorted linked hazards.
    ''' </summary>
    Protected Function proGetFieldHazardsImage(ByVal rowSource As TDataRow, ByVal szSize As Size, ByVal colBackGround As Color) As Drawing.Image
      Dim iBMPRET As Drawing.Image = Nothing
      Try
        Dim hazardList() As Datasets.cemfuDataSet.norPericoloRow = proGetFieldHazards(rowSource)
        If hazardList IsNot Nothing AndAlso _
         hazardList.Count > 0 Then
          iBMPRET = New Bitmap(szSize.Width, szSize.Height)
          Using iGraph As Graphics = Graphics.FromImage(iBMPRET)
          Dim iCurY As Integer = 0
          iGraph.Clear(colBackGround)
          Using iFont As New Font("Tahoma", 8)
            Using iBrush As New SolidBrush(Color.Black)
              Using stringFormat As New StringFormat
                stringFormat.Alignment = StringAlignment.Near
                stringFormat.LineAlignment = StringAlignment.Near
                stringFormat.Trimming = StringTrimming.EllipsisWord
                stringFormat.FormatFlags = StringFormatFlags.LineLimit
                For Each row As Datasets.cemfuDataSet.norPericoloRow In hazardList
                  Dim sLine As String = String.Empty
                  Dim sCI As String = If(row.IsCINull, String.Empty, row.CI.ToString)
                  Dim sTitolo As String = If(row.IsTitoloNull, String.Empty, row.Titolo.ToString)
                  If Not String.IsNullOrEmpty(sCI) AndAlso Not String.IsNullOrEmpty(sTitolo) Then
                    sLine = String.Format("{0} - {1}", sCI, sTitolo)
                  ElseIf Not String.IsNullOrEmpty(sCI) Then
                    sLine = sCI
                  ElseIf Not String.IsNullOrEmpty(sTitolo) Then
                    sLine = sTitolo
                  End If
                  If Not String.IsNullOrEmpty(sLine) Then
                    ' Each hazard line is measured at the bitmap width, so wrapped titles take
                    ' more height before the next line starts.
                    Dim iSize As SizeF = iGraph.MeasureString(sLine, iFont, szSize.Width, stringFormat)
                    Dim iRectText As New RectangleF(0, iCurY, iSize.Width, iSize.Height)
                    iGraph.DrawString(sLine, iFont, iBrush, iRectText, stringFormat)
                    iCurY = CInt(iCurY + iRectText.Height)
                    If iCurY > szSize.Height Then Exit For
                  End If
                Next
              End Using
            End Using
          End Using
          End Using
        End If
      Catch ex As Exception
        iBMPRET = Nothing
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return iBMPRET
    End Function

    ''' <summary>
    ''' Draws the field's attachments as a grid of 150-pixel previews, each cell 156 by 184, with
    ''' the attachment's DS drawn as a caption under the preview. Layout, clipping and disposal
    ''' follow proGetFieldSignsImage; a bitmap narrower than 156 pixels gives zero columns and ends
    ''' in the catch with Nothing.
    ''' </summary>
    Protected Function proGetFieldPicturesImage(ByVal rowSource As TDataRow, ByVal szSize As Size, ByVal colBackGround As Color) As Drawing.Image
      Dim iBMPRET As Drawing.Image = Nothing
      Dim dic As Dictionary(Of Datasets.cemfuDataSet.relRTFAllegatoRow, Drawing.Image)
      Try
        dic = proGetFieldPictures(rowSource, True)
        If dic IsNot Nothing AndAlso dic.Count > 0 Then
          Dim iProductWidth As Integer = PIC_SIDE + 6
          Dim iProductHeight As Integer = PIC_SIDE + PIC_LABEL_HG + 6
          ' For example a 500-pixel cell gives 500 \ 156 = 3 previews per row.
          Dim iTotalColumns As Integer = szSize.Width \ iProductWidth
          Dim iTotalRows As Integer = CInt(System.Math.Ceiling(dic.Count / iTotalColumns)) * iProductHeight
          Dim iCurrentColumn As Integer = 0
          Dim iCurrentRow As Integer = 0
          iBMPRET = New Bitmap(szSize.Width, szSize.Height)
          Using iGraph As Graphics = Graphics.FromImage(iBMPRET)
          iGraph.Clear(colBackGround)
          Using iFont As New Font("Tahoma", 8)
            Using iBrush As New SolidBrush(Color.Black)
              Using stringFormat As New StringFormat
                stringFormat.Alignment = StringAlignment.Near
                stringFormat.LineAlignment = StringAlignment.Near
                stringFormat.Trimming = StringTrimming.EllipsisWord
                stringFormat.FormatFlags = StringFormatFlags.LineLimit
                For Each keyValue As KeyValuePair(Of Datasets.cemfuDataSet.relRTFAllegatoRow, Drawing.Image) In dic
                  Dim iX As Integer = iCurrentColumn * iProductWidth
                  Dim iY As Integer = iCurrentRow * iProductHeight
                  ' Rows start at multiples of 184, so a 184-pixel grid row from
                  ' SuggestedHeightProviderDelegate shows one full row and the second row's start
                  ' test fails.
                  If iY > szSize.Height Then Exit For
                  Dim currentProductRelation As Datasets.cemfuDataSet.relRTFAllegatoRow = keyValue.Key
                  Dim pic As Drawing.Image = keyValue.Value
                  If pic IsNot Nothing Then
                    iGraph.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    ' The fixed 3-pixel inset here plays the role SIGN_MARGIN plays in the sign
                    ' grid.
                    iGraph.DrawImage(pic, iX + 3, iY + 3, PIC_SIDE, PIC_SIDE)
                  End If
                  Dim sLine As String = If(currentProductRelation.IsDSNull, String.Empty, currentProductRelation.DS.ToString)
                  If Not String.IsNullOrEmpty(sLine) Then
                    ' The caption box starts at PIC_SIDE + 3 below the cell top and is
                    ' PIC_LABEL_HG tall; a caption that needs more height is cut with an ellipsis.
                    Dim iLabelRect = New Rectangle(iX + 3, iY + PIC_SIDE + 3, PIC_SIDE, PIC_LABEL_HG)
                    If iLabelRect.Top <= szSize.Height Then
                      iGraph.DrawString(sLine, iFont, iBrush, iLabelRect, stringFormat)
                    End If
                  End If
                  iCurrentColumn += 1
                  If iCurrentColumn = iTotalColumns Then
                    iCurrentColumn = 0
                    iCurrentRow += 1
                  End If
                Next
              End Using
            End Using
          End Using
          End Using
        End If
      Catch ex As Exception
        iBMPRET = Nothing
        BaseApp.Current.GlobalLogger.Append(ex)
      Finally
        ' Preview images are released here in every case, after the grid has been drawn or after a
        ' failure.
        If dic IsNot Nothing Then
          For Each pic As Drawing.Image In dic.Values
            If pic IsNot Nothing Then pic.Dispose()
          Next
        End If
      End Try
      Return iBMPRET
    End Function

  End Class

End Namespace
