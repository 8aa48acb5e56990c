' Provides owner-drawn cells and a configured data list view for attachment rows held in a
' cemfuDataSet. clRequisitiRenderer builds multi-line cell text by following the relRTFAllegato
' rows linked to a row's fraBLOB record. In its default mode it collects requirement codes through
' docFTASSchedaVR or docFTASScheda rows; when given a column name it reads that column instead.
' clRiepilogoPassRenderer turns SchedaApplicabile and SchedaConforme into status icons, an OK/NO
' label and a red overlay. grdAllegatiDataListView is set up once by Init; after that, its
' aspect-conversion event uses proGetParentFormat to turn GUIDP_RTFField guids into a readable
' code path.
Imports System.Collections.Generic
Imports System.Text
Imports BrightIdeasSoftware
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.Utils
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Datasets

Namespace UI.Grids
''' <summary>
''' Renderer whose text depends on attachment relations, not on the cell's own value; it falls back
''' to the base rendering whenever it finds nothing to show.
''' </summary>
Public Class clRequisitiRenderer
    Inherits BaseRenderer

    ''' <summary>
    ''' An empty value selects requirement-code mode; any other value names a column, read first
    ''' from relRTFAllegato and then from fraBLOB.
    ''' </summary>
    Private sColumnName As String
    Public Property ColumnName() As String
        Get
            Return sColumnName
        End Get
        Protected Set(ByVal value As String)
            sColumnName = value
        End Set
    End Property

    ''' <summary>
    ''' Draws the background first, then either the collected lines or the base rendering. The base
    ''' rendering is also used for non-DataRowView rows and for any exception raised along the way.
    ''' </summary>
    Public Overrides Sub Render(ByVal g As Graphics, ByVal r As Rectangle)
        DrawBackground(g, r)
        If TypeOf Me.RowObject Is DataRowView Then
            Try
                Dim dtFraBlob As cemfuDataSet.fraBLOBDataTable
                Dim drFraBlob As cemfuDataSet.fraBLOBRow
                Dim gGUID As Guid
                Dim oVal As Object
                Dim oValue As System.Text.StringBuilder

                With CType(CType(Me.RowObject, DataRowView).Row.Table.DataSet, cemfuDataSet)

                    dtFraBlob = .fraBLOB

                    ' The bound row must expose a GUID column holding a Guid; a DBNull here fails
                    ' the cast and ends in the catch fallback.
                    oVal = CType(Me.RowObject, DataRowView).Row.Item("GUID")
                    gGUID = CType(oVal, Guid)

                    ' FindByGUID gives Nothing when no fraBLOB row matches; the drFraBlob access
                    ' below then throws, and the catch falls back to the base rendering.
                    drFraBlob = dtFraBlob.FindByGUID(gGUID)
                    oValue = Nothing

                    ' Sorting by Ordine ascending makes the drawn lines follow attachment order.
                    Dim relRTFAllegato() As cemfuDataSet.relRTFAllegatoRow = CType(.relRTFAllegato.Select(String.Format(" GUID_fraBLOB = '{0}' ", drFraBlob.GUID.ToString), " Ordine ASC "), cemfuDataSet.relRTFAllegatoRow())
                    If relRTFAllegato IsNot Nothing AndAlso relRTFAllegato.Length > 0 Then
                        ' Lives across all attachment rows of the cell, so a requirement reached
                        ' from two attachments is written only once: A→R1 and B→R1 yields the
                        ' single line R1.
                        Dim lGUIDS As List(Of Guid) = Nothing
                        Dim sCI As String
                        For Each relRTFAllegatoRow As cemfuDataSet.relRTFAllegatoRow In relRTFAllegato
                            ' Reset per attachment so an attachment yielding no new code appends
                            ' nothing.
                            sCI = String.Empty
                            If String.IsNullOrEmpty(Me.ColumnName) Then
                                ' The same GUIDP_RTFField guid is searched in both tables because
                                ' the field may belong to either a VR detail row or a scheda row;
                                ' both results are merged.
                                Dim docFTASSchedaVR() As cemfuDataSet.docFTASSchedaVRRow = CType(.docFTASSchedaVR.Select(String.Format(" GUID = '{0}' ", relRTFAllegatoRow.GUIDP_RTFField.ToString)), cemfuDataSet.docFTASSchedaVRRow())
                                Dim docFTASScheda() As cemfuDataSet.docFTASSchedaRow = CType(.docFTASScheda.Select(String.Format(" GUID = '{0}' ", relRTFAllegatoRow.GUIDP_RTFField.ToString)), cemfuDataSet.docFTASSchedaRow())
                                If docFTASSchedaVR.Length > 0 Then
                                    For Each docFTASSchedaVRRow In docFTASSchedaVR
                                        If lGUIDS Is Nothing Then
                                            lGUIDS = New List(Of Guid)(New Guid() {docFTASSchedaVRRow.docFTASSchedaRow.RequisitoRow.GUID})
                                            ' sCI holds only the last newly seen code of this
                                            ' attachment: if its rows reach new R1 then new R2,
                                            ' only R2's code is appended.
                                            sCI = docFTASSchedaVRRow.docFTASSchedaRow.RequisitoRow.CI
                                        Else
                                            If lGUIDS.Contains(docFTASSchedaVRRow.docFTASSchedaRow.RequisitoRow.GUID) = False Then
                                                lGUIDS.Add(docFTASSchedaVRRow.docFTASSchedaRow.RequisitoRow.GUID)
                                                sCI = docFTASSchedaVRRow.docFTASSchedaRow.RequisitoRow.CI
                                            End If
                                        End If
                                    Next
                                End If
                                If docFTASScheda.Length > 0 Then
                                    For Each docFTASSchedaRow In docFTASScheda
                                        If lGUIDS Is Nothing Then
                                            lGUIDS = New List(Of Guid)(New Guid() {docFTASSchedaRow.RequisitoRow.GUID})
                                            sCI = docFTASSchedaRow.RequisitoRow.CI
                                        Else
                                            If lGUIDS.Contains(docFTASSchedaRow.RequisitoRow.GUID) = False Then
                                                lGUIDS.Add(docFTASSchedaRow.RequisitoRow.GUID)
                                                sCI = docFTASSchedaRow.RequisitoRow.CI
                                            End If
                                        End If
                                    Next
                                End If
                            Else
                                ' In column mode the attachment row takes precedence; fraBLOB is
                                ' consulted only when the attachment lacks the column or holds
                                ' null there.
                                If relRTFAllegatoRow.Table.Columns.Contains(Me.ColumnName) AndAlso relRTFAllegatoRow.IsNull(Me.ColumnName) = False Then
                                    sCI = relRTFAllegatoRow.Item(Me.ColumnName).ToString
                                ElseIf drFraBlob.Table.Columns.Contains(Me.ColumnName) AndAlso drFraBlob.IsNull(Me.ColumnName) = False Then
                                    sCI = drFraBlob.Item(Me.ColumnName).ToString
                                End If
                            End If
                            ' Empty codes are skipped; the rest are joined with line breaks, so R1
                            ' then R3 gives two drawn lines with no trailing break.
                            If String.IsNullOrEmpty(sCI) = False Then
                                If oValue Is Nothing Then
                                    oValue = New System.Text.StringBuilder(sCI)
                                Else
                                    oValue.AppendLine().Append(sCI)
                                End If
                            End If
                        Next
                    Else
                        ' With no attachments, only column mode can produce text, taken from
                        ' fraBLOB. Requirement mode leaves oValue empty and draws the base
                        ' rendering.
                        If String.IsNullOrEmpty(Me.ColumnName) = False AndAlso drFraBlob.Table.Columns.Contains(Me.ColumnName) AndAlso drFraBlob.IsNull(Me.ColumnName) = False Then
                            oValue = New System.Text.StringBuilder(drFraBlob.Item(Me.ColumnName).ToString)
                        End If
                    End If

                    If oValue Is Nothing Then
                        MyBase.Render(g, r)
                    Else
                        ' Text is left-aligned and vertically centred in the cell, with no
                        ' ellipsis trimming.
                        Using oStrFormat As New System.Drawing.StringFormat()
                            Dim oRect As Drawing.RectangleF = New RectangleF(r.X, r.Y, r.Width, r.Height)

                            oStrFormat.Alignment = Drawing.StringAlignment.Near
                            oStrFormat.LineAlignment = Drawing.StringAlignment.Center
                            oStrFormat.Trimming = Drawing.StringTrimming.None

                            ' The font comes from the list item, so the drawn text matches the
                            ' row's own font.
                            g.DrawString(oValue.ToString, CType(Me.ListItem, System.Windows.Forms.ListViewItem).Font, Me.TextBrush, oRect, oStrFormat)

                        End Using


                    End If

                End With

            Catch tExc As Exception
                MyBase.Render(g, r)
            End Try
        Else
            MyBase.Render(g, r)
        End If
    End Sub
    ''' <summary>
    ''' Default constructor selects requirement-code mode.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.sColumnName = String.Empty
    End Sub
    ''' <summary>
    ''' Selects column mode for the given column name.
    ''' </summary>
    Public Sub New(ByVal sColumnNameNEW As String)
        Me.New()
        Me.sColumnName = sColumnNameNEW
    End Sub
End Class

''' <summary>
''' Renderer for a pass summary cell: icons for applicability and conformity, a right-aligned OK/NO
''' label, and a translucent red fill when the result is NO.
''' </summary>
Public Class clRiepilogoPassRenderer
    Inherits BaseRenderer

    ''' <summary>
    ''' Returns True once it has fully painted the cell; False (after an exception) lets the list
    ''' fall back to default drawing. Non-DataRowView rows return True with only the background
    ''' drawn.
    ''' </summary>
    Public Overrides Function OptionalRender(g As Graphics, r As Rectangle) As Boolean

        Dim boResult As Boolean

        boResult = False
        DrawBackground(g, r)
        If (Me.RowObject IsNot Nothing) AndAlso (TypeOf Me.RowObject Is DataRowView) Then
            Try
                Dim drRow As DataRow
                With CType(Me.RowObject, DataRowView)

                    drRow = .Row

                    Dim bTipo As Byte
                    Dim bConforme As Byte
                    Dim imgApplic As Image
                    Dim imgConfor As Image
                    Dim sOK As String

                    ' A null SchedaApplicabile is treated as 0, which lands in the Case Else
                    ' branch.
                    bTipo = If(drRow.IsNull("SchedaApplicabile"), 0, CByte(drRow.Item("SchedaApplicabile")))
                    imgApplic = Nothing
                    imgConfor = Nothing
                    sOK = "NO"

                    ' Mapping traced: applicable 1 with conforme 1 gives two icons and OK; 1 with
                    ' conforme 255 gives two icons and NO; 255 gives one icon and OK; any other
                    ' value gives one icon and NO.
                    Select Case bTipo
                        Case 1
                            bConforme = If(drRow.IsNull("SchedaConforme"), 0, CByte(drRow.Item("SchedaConforme")))
                            imgApplic = My.Resources.Stato001Gs24
                            Select Case bConforme
                                Case 1
                                    imgConfor = My.Resources.Stato001Gs24
                                    sOK = "OK"
                                Case 255
                                    imgConfor = My.Resources.Stato255Gs24
                                Case Else
                                    imgConfor = My.Resources.Stato000Gs24
                            End Select
                        Case 255
                            imgApplic = My.Resources.Stato255Gs24
                            sOK = "OK"
                        Case Else
                            imgApplic = My.Resources.Stato000Gs24
                    End Select

                    With g

                        ' Smoothing and text hints are taken from ObjectListView's shared settings
                        ' so the cell matches the rest of the list.
                        .SmoothingMode = ObjectListView.SmoothingMode
                        .PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                        .InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        .CompositingQuality = Drawing2D.CompositingQuality.HighQuality

                        .TextRenderingHint = ObjectListView.TextRenderingHint

                        If sOK = "NO" Then
                            Dim oColor As Color

                            ' Alpha 128 makes the red fill half transparent, so the background
                            ' stays visible beneath the icons and text drawn after it.
                            oColor = Color.FromArgb(128, 255, 0, 0)
                            Using oBrush As New SolidBrush(oColor)
                                .FillRectangle(oBrush, r)
                            End Using
                        End If
                        If imgApplic IsNot Nothing Then
                            Dim iY As Integer
                            Dim bounds As Rectangle

                            ' Centres the icon vertically, e.g. r.Y=10, Height=66, icon 24 →
                            ' 10+21=31; a negative or zero result is clamped to 0.
                            iY = CInt(r.Y + ((r.Height - imgApplic.Height) / 2))
                            bounds = New Rectangle(r.X + 1, If(iY <= 0, 0, iY), imgApplic.Width, imgApplic.Height)
                            .DrawImage(imgApplic, bounds)
                        End If
                        If imgConfor IsNot Nothing Then
                            Dim iY As Integer
                            Dim bounds As Rectangle

                            iY = CInt(r.Y + ((r.Height - imgConfor.Height) / 2))
                            ' Placed right of the first icon with one-pixel gaps, e.g. r.X=100
                            ' with a 24-pixel icon gives x=126; the offset uses imgConfor's own
                            ' width.
                            bounds = New Rectangle(r.X + 1 + imgConfor.Width + 1, If(iY <= 0, 0, iY), imgConfor.Width, imgConfor.Height)
                            .DrawImage(imgConfor, bounds)
                        End If

                        'paint text

                        Using format As New StringFormat()
                            format.Trimming = StringTrimming.EllipsisWord
                            ' Right alignment keeps the label away from the icons drawn at the
                            ' left edge.
                            format.Alignment = StringAlignment.Far
                            format.LineAlignment = StringAlignment.Center
                            .DrawString(sOK, Me.Font, Me.TextBrush, r, format)
                        End Using

                        boResult = True

                    End With

                End With

            Catch tExc As Exception
                boResult = False
            End Try
        Else
            boResult = True
        End If

        Return boResult

    End Function
End Class

''' <summary>
''' Attachment list that configures itself once through Init and shows parent-field guids as
''' readable code paths.
''' </summary>
Public Class grdAllegatiDataListView
    Inherits Framework.UI.List.ucDataListView

    ''' <summary>
    ''' Filled from the shared icon manager in Init; Nothing until then.
    ''' </summary>
    Private il24 As ImageList
    Private il32 As ImageList
    Private il64 As ImageList

    ''' <summary>
    ''' Guards Init against repeated setup and gates proGetParentFormat.
    ''' </summary>
    Private boInit As Boolean
    Public ReadOnly Property IsInit() As Boolean
        Get
            Return Me.boInit
        End Get
    End Property

    ''' <summary>
    ''' Same as the three-argument overload with an empty filter, which leaves the binding
    ''' unfiltered.
    ''' </summary>
    Public Overloads Function Init(ByVal objDataSource As Object, ByVal sDataMember As String) As Boolean
        Return Me.Init(objDataSource, sDataMember, String.Empty)
    End Function
    ''' <summary>
    ''' Runs setup only while boInit is False; later calls return the current state unchanged.
    ''' boInit becomes True whenever the block completes without an exception, whatever LoadLayout
    ''' or SetDataSource returned.
    ''' </summary>
    Public Overloads Function Init(ByVal objDataSource As Object, ByVal sDataMember As String, ByVal sFilter As String) As Boolean

        Try
            If Me.boInit = False Then
                il24 = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size24x24)
                il32 = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size32x32)
                il64 = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size64x64)
                Me.BaseSmallImageList = il24
                Me.SmallImageList = il24
                Me.LargeImageList = il32
                Me.CustomRendererImageList = il64

                Me.OwnerDraw = True
                Me.ColumnCheckVisible = False
                Me.ColumnRadioVisible = False
                Me.ColumnIconVisible = False
                Me.RowHeight = 66
                Me.TileSize = New Drawing.Size(192, 132)

                ' The renderer and the data binding are applied only when this layout loads; the
                ' renderer assignment needs AllColumns to hold at least two columns.
                If Me.LoadLayout("RELALLEGATO.MAN") Then

                    With New clAllegatoTileRenderer(Me)
                        ' One tile renderer instance serves both the tile item view and the column
                        ' at index 1.
                        Me.ItemRenderer = .This
                        CType(Me.AllColumns(1), BrightIdeasSoftware.OLVColumn).Renderer = .This
                    End With

                    If Me.SetDataSource(objDataSource, sDataMember) Then
                        If String.IsNullOrEmpty(sFilter) = False Then
                            ' The filter is applied only after binding succeeded, since it acts on
                            ' the bound source.
                            Me.BindingSourceFilter = sFilter
                        End If
                    End If
                End If

                Me.boInit = True

            End If

        Catch tExc As Exception
            ' Leaving boInit False means a later Init call repeats the whole setup; the exception
            ' is logged only when the application object is available.
            boInit = False
            If BaseApp.IsAvailable Then
                BaseApp.Current.GlobalLogger.Append(tExc)
            End If
        End Try

        Return boInit

    End Function

    ''' <summary>
    ''' Builds "parent code - card CI - Titolo" for a VR field guid by prepending each part at index
    ''' 0. Example: Titolo "Pressione", card CI "AR01", requirement CI "R5" gives "R5 - AR01 -
    ''' Pressione". Any missing piece (not initialised, non-cemfuDataSet source, unknown guid, null
    ''' Titolo, exception) yields the localised unknown text.
    ''' </summary>
    Protected Overridable Function proGetParentFormat(ByVal gGUIDParent As Guid) As String

        Dim oValue As System.Text.StringBuilder

        oValue = Nothing
        Try
            If boInit Then
                If Me.BindingSourceDataSource IsNot Nothing Then
                    If TypeOf Me.BindingSourceDataSource Is cemfuDataSet Then
                        With CType(Me.BindingSourceDataSource, cemfuDataSet)

                            Dim drDocFTVRSchedaARCampo As cemfuDataSet.docFTVRSchedaARCampoRow
                            Dim drDocFTVRSchedaAR As cemfuDataSet.docFTVRSchedaARRow
                            Dim drDocFTVRScheda As cemfuDataSet.docFTVRSchedaRow

                            drDocFTVRSchedaARCampo = .docFTVRSchedaARCampo.FindByGUID(gGUIDParent)
                            If drDocFTVRSchedaARCampo IsNot Nothing Then
                                If drDocFTVRSchedaARCampo.IsTitoloNull = False Then
                                    'VALORE DEL CAMPO DI RICERCA'

                                    oValue = New System.Text.StringBuilder(drDocFTVRSchedaARCampo.Titolo)

                                    'DOCUMENTO'
                                    drDocFTVRSchedaAR = drDocFTVRSchedaARCampo.docFTVRSchedaARRow
                                    ' Without a card CI, only the title is returned and the scheda
                                    ' lookup is skipped.
                                    If drDocFTVRSchedaAR IsNot Nothing AndAlso drDocFTVRSchedaAR.IsCINull = False Then
                                        oValue.Insert(0, " - ")
                                        oValue.Insert(0, drDocFTVRSchedaAR.CI)

                                        drDocFTVRScheda = drDocFTVRSchedaAR.docFTVRSchedaRow

                                        If drDocFTVRScheda IsNot Nothing AndAlso drDocFTVRScheda.IsTipoNull = False Then
                                            ' Cards of type VR2 take their prefix from linked
                                            ' hazards; every other type takes it from linked
                                            ' requirements. In both cases the first linked row
                                            ' with a CI wins.
                                            If drDocFTVRScheda.Tipo = "VR2" Then
                                                Dim relVRSchedaPericolo() As cemfuDataSet.relVRSchedaPericoloRow

                                                relVRSchedaPericolo = drDocFTVRScheda.GetrelVRSchedaPericoloRows
                                                If relVRSchedaPericolo IsNot Nothing AndAlso relVRSchedaPericolo.Length > 0 Then
                                                    Dim drPericolo As cemfuDataSet.norPericoloRow
                                                    For Each relVRSchedaPericoloRow In relVRSchedaPericolo
                                                        drPericolo = relVRSchedaPericoloRow.norPericoloRow
                                                        If drPericolo IsNot Nothing AndAlso drPericolo.IsCINull = False Then
                                                            oValue.Insert(0, " - ")
                                                            oValue.Insert(0, drPericolo.CI)
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            Else
                                                Dim relVRSchedaRequisito() As cemfuDataSet.relVRSchedaRequisitoRow

                                                relVRSchedaRequisito = drDocFTVRScheda.GetrelVRSchedaRequisitoRows
                                                If relVRSchedaRequisito IsNot Nothing AndAlso relVRSchedaRequisito.Length > 0 Then
                                                    Dim drRequisito As cemfuDataSet.RequisitoRow
                                                    For Each relVRSchedaRequisitoRow In relVRSchedaRequisito
                                                        drRequisito = relVRSchedaRequisitoRow.RequisitoRow
                                                        If drRequisito IsNot Nothing AndAlso drRequisito.IsCINull = False Then
                                                            oValue.Insert(0, " - ")
                                                            oValue.Insert(0, drRequisito.CI)
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                    End If

                                End If

                            End If

                        End With

                    End If
                End If
            End If

        Catch tExc As Exception
            oValue = Nothing

        Finally
            ' Running in Finally guarantees a non-Nothing builder for the return, including after
            ' an exception.
            If oValue Is Nothing Then
                oValue = New System.Text.StringBuilder(BaseApp.GetString("<sconosciuto>"))
            End If

        End Try

        Return oValue.ToString

    End Function


    ''' <summary>
    ''' Tooltip title shows the Ordine number (0 when null) and the text shows the trimmed DS value;
    ''' Handled stops the default tooltip.
    ''' </summary>
    Private Sub grdAllegatiDataListView_CellToolTipShowing(sender As Object, e As BrightIdeasSoftware.ToolTipShowingEventArgs)

        If e IsNot Nothing AndAlso e.Model IsNot Nothing AndAlso TypeOf e.Model Is DataRowView Then
            Dim drRow As DataRow = CType(e.Model, DataRowView).Row
            Dim iOrdine As Integer
            Dim sValue As String
            Dim sOrdine As String

            iOrdine = If(drRow.IsNull("Ordine"), 0, CInt(drRow.Item("Ordine")))
            sValue = If(drRow.IsNull("DS"), String.Empty, drRow.Item("DS").ToString.Trim)
            sOrdine = CStr(iOrdine)

            e.Text = sValue
            e.Title = sOrdine
            e.Handled = True

        Else
            ' Other models leave the tooltip to default handling.
            e.Handled = False

        End If

    End Sub

    ''' <summary>
    ''' Only Guid values of the GUIDP_RTFField column are rewritten; every other column keeps its
    ''' normal string conversion.
    ''' </summary>
    Private Sub grdAllegatiDataListView_CustomAspectToStringConverting(sender As Object, e As Jallavik.Framework.UI.List.Events.DataListViewValueCancelEventArgs) Handles Me.CustomAspectToStringConverting

        If e.Value IsNot Nothing AndAlso TypeOf e.Value Is Guid AndAlso e.Column = "GUIDP_RTFField" Then
            e.Format = Me.proGetParentFormat(CType(e.Value, Guid))

        End If

    End Sub

    ''' <summary>
    ''' Starts uninitialised; until Init succeeds, proGetParentFormat returns only the unknown text.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.il24 = Nothing
        Me.il32 = Nothing
        Me.il64 = Nothing

        Me.boInit = False

    End Sub

End Class

End Namespace
