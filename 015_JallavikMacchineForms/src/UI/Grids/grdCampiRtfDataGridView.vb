' Shows a list of fields as a single-column grid in which each field takes two consecutive rows: a
' bold, fixed-height title row at an even index and a resizable value row at the next odd index.
' Callers size and fill the shared field list through Schema, then call RefreshSchema.
' RefreshSchema reuses existing rows or appends new ones, and it hides rows left over from a
' longer earlier schema instead of deleting them. Value cells with certain Tipo codes get the
' grid-level paint and height delegates, wrapped so that they receive the field's Source DataRow.
' Each value cell's NullText is derived from its state, its read-only flag and its title.
Imports System.Collections.Generic
Imports System.Data
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.RTF

Namespace UI.Grids

  Public Class grdCampiRtfDataGridView
    Inherits rtfDataGridView

    ''' <summary>
    ''' One field of the schema. The collection creates these itself, so every new entry starts with
    ''' Guid.Empty and empty strings until the caller fills it in.
    ''' </summary>
    Public Class clCampo
      Public Property GUID As Guid = Guid.Empty
      Public Property Tipo As String = String.Empty
      Public Property Formato As String = String.Empty
      Public Property Stato As String = String.Empty
      Public Property Titolo As String = String.Empty
      Public Property DS As String = String.Empty '*** Description
      Public Property Valore As Object = Nothing
      ''' <summary>
      ''' Row handed to the grid-level CellPaintRenderer and SuggestedHeightProvider when the value
      ''' cell is painted or measured.
      ''' </summary>
      Public Property Source As DataRow = Nothing

      Friend Sub New()

      End Sub
    End Class

    ''' <summary>
    ''' Read-and-resize view over a list owned by the grid. It adds no storage of its own, so
    ''' entries added or removed through Count are the ones RefreshSchema later walks.
    ''' </summary>
    Public Class clCampoCollection

      Private lisInternal As List(Of clCampo)

      ''' <summary>
      ''' Out-of-range indexes, negative ones included, return Nothing instead of throwing.
      ''' </summary>
      Default Public ReadOnly Property Item(iIndex As Integer) As clCampo
        Get
          Dim CurrentItem As clCampo = Nothing

          If lisInternal IsNot Nothing Then
            If iIndex >= 0 AndAlso iIndex < lisInternal.Count Then
              CurrentItem = lisInternal.Item(iIndex)
            End If
          End If

          Return CurrentItem
        End Get
      End Property

      ''' <summary>
      ''' Linear scan that returns the first entry with a matching GUID, or Nothing. Entries never
      ''' given a GUID all hold Guid.Empty, so a lookup of Guid.Empty returns the first of them.
      ''' </summary>
      Default Public ReadOnly Property Item(gGUID As Guid) As clCampo
        Get
          Dim CurrentItem As clCampo = Nothing

          If lisInternal IsNot Nothing Then
            If lisInternal.Count > 0 Then
              For Each foundItem As clCampo In lisInternal
                If foundItem.GUID = gGUID Then
                  CurrentItem = foundItem
                  Exit For
                End If
              Next
            End If
          End If

          Return CurrentItem
        End Get
      End Property

      Public Property Count As Integer
        Get
          ' -1 means no backing list exists, which is different from an empty list reporting 0.
          Dim iCount As Integer = -1

          If lisInternal IsNot Nothing Then
            iCount = lisInternal.Count
          End If

          Return iCount
        End Get
        Set(value As Integer)
          ' Zero or a negative value clears the list.
          If value <= 0 Then
            If lisInternal IsNot Nothing Then
              lisInternal.Clear()
            End If
          Else
            If (lisInternal Is Nothing) Then
              ' Reached only when the collection was built over Nothing. The capacity passed in
              ' avoids regrowth while the list is filled.
              lisInternal = New List(Of clCampo)(value)
            End If
            ' Grows by appending blank entries or shrinks by dropping entries from the end, so
            ' surviving entries keep their index. With 2 entries, setting 5 appends 3; setting 1
            ' afterwards removes the last 4.
            If lisInternal.Count < value Then
              Do
                Dim CurrentItem As New clCampo()
                lisInternal.Add(CurrentItem)
              Loop Until lisInternal.Count = value
            ElseIf lisInternal.Count > value Then
              Do
                lisInternal.RemoveAt(lisInternal.Count - 1)
              Loop Until lisInternal.Count = value
            End If
          End If
        End Set
      End Property

      ''' <summary>
      ''' Keeps the caller's list reference, so the grid and this collection see the same entries.
      ''' </summary>
      Friend Sub New(ByRef lisInternalNEW As List(Of clCampo))
        Me.lisInternal = lisInternalNEW
      End Sub

    End Class

    ''' <summary>
    ''' Stays Nothing until Schema is first read; RefreshSchema treats that as an empty schema.
    ''' </summary>
    Private lisInternal As List(Of clCampo) = Nothing
    Private colSchema As clCampoCollection = Nothing
    ''' <summary>
    ''' Grid-level delegates that value cells call through the wrappers built in
    ''' proRefreshCellValore.
    ''' </summary>
    Private deleCellPaintRenderer As DataGridViewGeneralCell.PaintRendererDelegate(Of DataRow) = Nothing
    Private deleSuggestedHeightProvider As DataGridViewGeneralCell.SuggestedHeightProviderDelegate(Of DataRow) = Nothing

    Public ReadOnly Property Schema As clCampoCollection
      Get
        ' Creates the list and its wrapper together, once, so every later read returns the same
        ' collection over the same list.
        If colSchema Is Nothing Then
          lisInternal = New List(Of clCampo)()
          colSchema = New clCampoCollection(lisInternal)
        End If
        Return (colSchema)
      End Get
    End Property

    ''' <summary>
    ''' Assigning Nothing clears the delegate; assigning a delegate adds it to any already set, so
    ''' handlers accumulate across assignments. A combined delegate runs each handler in order and
    ''' yields the last one's return value.
    ''' </summary>
    Public Overridable Property CellPaintRenderer As DataGridViewGeneralCell.PaintRendererDelegate(Of DataRow)
      Protected Get
        Return deleCellPaintRenderer
      End Get
      Set(value As DataGridViewGeneralCell.PaintRendererDelegate(Of DataRow))
        If value Is Nothing Then
          deleCellPaintRenderer = Nothing
        ElseIf deleCellPaintRenderer Is Nothing Then
          deleCellPaintRenderer = value
        Else
          deleCellPaintRenderer = DirectCast([Delegate].Combine(deleCellPaintRenderer, value), DataGridViewGeneralCell.PaintRendererDelegate(Of DataRow))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Follows the same accumulate-or-clear rule as CellPaintRenderer.
    ''' </summary>
    Public Overridable Property SuggestedHeightProvider As DataGridViewGeneralCell.SuggestedHeightProviderDelegate(Of DataRow)
      Protected Get
        Return deleSuggestedHeightProvider
      End Get
      Set(value As DataGridViewGeneralCell.SuggestedHeightProviderDelegate(Of DataRow))
        If value Is Nothing Then
          deleSuggestedHeightProvider = Nothing
        ElseIf deleSuggestedHeightProvider Is Nothing Then
          deleSuggestedHeightProvider = value
        Else
          deleSuggestedHeightProvider = DirectCast([Delegate].Combine(deleSuggestedHeightProvider, value), DataGridViewGeneralCell.SuggestedHeightProviderDelegate(Of DataRow))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Rebuilds all rows from the field list while layout is suspended. Any exception is logged and
    ''' makes the result False.
    ''' </summary>
    Public Function RefreshSchema() As Boolean
      RefreshSchema = False
      ' True only when the list exists and holds at least one field; otherwise every row is
      ' hidden.
      If (If(lisInternal Is Nothing, 0, lisInternal.Count * 2) > 0) Then
        Me.SuspendLayout()
        Try
          Dim RowIndex As Integer = 0

          For Each CurrentCampo As clCampo In lisInternal
            proRefreshSchema(RowIndex, CurrentCampo)
            ' Two rows per field, so field n starts at row 2n.
            RowIndex += 2
          Next

          ' Hides the rows past the last field. For example, 3 fields fill rows 0 to 5, so a grid
          ' that earlier had 10 rows gets rows 6 to 9 hidden, and that call's result is returned.
          RefreshSchema = proRemoveSchema(RowIndex)
        Catch ex As Exception
          RefreshSchema = False
          Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
          Me.ResumeLayout()
        End Try
      Else
        RefreshSchema = RemoveSchema()
      End If
    End Function

    ''' <summary>
    ''' Refreshes only the fields whose GUID matches. It still steps two rows for every skipped
    ''' field so row positions stay aligned, and it leaves rows past the schema as they are.
    ''' </summary>
    Public Function RefreshSchema(gGUID As Guid) As Boolean
      RefreshSchema = False
      If (If(lisInternal Is Nothing, 0, lisInternal.Count * 2) > 0) Then
        Me.SuspendLayout()
        Try
          Dim RowIndex As Integer = 0

          For Each CurrentCampo As clCampo In lisInternal
            If CurrentCampo.GUID = gGUID Then
              proRefreshSchema(RowIndex, CurrentCampo)
            End If
            RowIndex += 2
          Next
        Catch ex As Exception
          RefreshSchema = False
          Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
          Me.ResumeLayout()
        End Try
      End If
    End Function

    ''' <summary>
    ''' Hides every row without removing any.
    ''' </summary>
    Public Function RemoveSchema() As Boolean
      RemoveSchema = False

      Try
        Me.SuspendLayout()
        RemoveSchema = proRemoveSchema()
      Catch ex As Exception
        RemoveSchema = False
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      Finally
        Me.ResumeLayout()
      End Try
    End Function

    ''' <summary>
    ''' Writes one field into its title row and value row, reusing the row at the given index when
    ''' it exists and appending a row otherwise. Cells are invalidated only when the helper reports
    ''' a change, so an unchanged field does not force a repaint.
    ''' </summary>
    Protected Overridable Sub proRefreshSchema(iRowIndex As Integer, cCampo As clCampo)
      Dim CellTitolo As DataGridViewGeneralCell = Nothing
      Dim CellValore As DataGridViewGeneralCell = Nothing

      If iRowIndex < MyBase.RowCount Then
        ' DirectCast throws if the cell in column 0 is not a DataGridViewGeneralCell.
        CellTitolo = DirectCast(MyBase.Rows(iRowIndex).Cells(0), DataGridViewGeneralCell)
      Else
        CellTitolo = proAddGeneralCell()
      End If

      If CellTitolo IsNot Nothing Then
        CellTitolo.GUID = cCampo.GUID

        If (proRefreshCellTitolo(CellTitolo, cCampo.GUID, cCampo.Titolo, cCampo.DS, cCampo.Stato)) Then
          Me.InvalidateCell(CellTitolo)
        End If
        ' A field with an empty Titolo keeps its title row hidden, leaving only the value row.
        CellTitolo.OwningRow.Visible = Not String.IsNullOrEmpty(cCampo.Titolo)
      End If

      iRowIndex += 1
      If iRowIndex < MyBase.RowCount Then
        CellValore = DirectCast(MyBase.Rows(iRowIndex).Cells(0), DataGridViewGeneralCell)
      Else
        CellValore = proAddGeneralCell()
      End If

      If CellValore IsNot Nothing Then
        CellValore.GUID = cCampo.GUID

        If (proRefreshCellValore(CellValore, cCampo)) Then
          Me.InvalidateCell(CellValore)
        End If

        ' Shows again a value row that an earlier proRemoveSchema hid.
        If Not CellValore.OwningRow.Visible Then
          CellValore.OwningRow.Visible = True
        End If
      End If
    End Sub

    ''' <summary>
    ''' Appends one row and returns its cell. On first use it creates the single general-cell
    ''' column, sized to fill the grid.
    ''' </summary>
    Protected Function proAddGeneralCell() As DataGridViewGeneralCell
      Dim CurrentColumn As DataGridViewGeneralCellColumn = Nothing

      If (MyBase.Columns.Count = 0) Then
        CurrentColumn = New DataGridViewGeneralCellColumn()
        CurrentColumn.AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        MyBase.Columns.Add(CurrentColumn)
      Else
        CurrentColumn = DirectCast(MyBase.Columns(0), DataGridViewGeneralCellColumn)
      End If

      ' The index captured before Add is where the new row lands.
      Dim iRowIndex As Integer = MyBase.Rows.Count

      MyBase.Rows.Add()

      Return DirectCast(MyBase.Item(CurrentColumn.Index, iRowIndex), DataGridViewGeneralCell)
    End Function

    ''' <summary>
    ''' Returns True only when Stato or ToolTipText changed. The value, font and accessible name are
    ''' reassigned on every call without affecting the result.
    ''' </summary>
    Protected Function proRefreshCellTitolo(cellTitolo As DataGridViewGeneralCell, gGUID As Guid, sTitolo As String, sTooltipText As String, sStato As String) As Boolean
      proRefreshCellTitolo = False

      cellTitolo.GUID = gGUID
      cellTitolo.Tipo = String.Empty
      cellTitolo.Formato = String.Empty
      If cellTitolo.Stato <> sStato Then
        cellTitolo.Stato = sStato
        proRefreshCellTitolo = True
      End If

      cellTitolo.Style.Font = New Drawing.Font(cellTitolo.Style.Font, Drawing.FontStyle.Bold)

      cellTitolo.Value = sTitolo
      cellTitolo.AccessibleName = sTitolo
      If (cellTitolo.ToolTipText <> sTooltipText) Then
        cellTitolo.ToolTipText = sTooltipText
        proRefreshCellTitolo = True
      End If

      ' The user cannot resize title rows.
      MyBase.Rows(cellTitolo.RowIndex).Resizable = Windows.Forms.DataGridViewTriState.False
    End Function

    ''' <summary>
    ''' Copies a field into its value cell and reports whether anything that affects its appearance
    ''' changed. The row height is set last from the cell's suggested height, so it reflects the
    ''' delegates and value installed just before.
    ''' </summary>
    Protected Function proRefreshCellValore(cellValore As DataGridViewGeneralCell, cCampo As clCampo) As Boolean
      proRefreshCellValore = False

      ' Cleared first so that a reused row does not keep delegates from the field previously shown
      ' in it.
      cellValore.SuggestedHeightProvider = Nothing
      cellValore.PaintRenderer = Nothing

      cellValore.GUID = cCampo.GUID
      If cellValore.Tipo <> cCampo.Tipo Then
        cellValore.Tipo = cCampo.Tipo
        proRefreshCellValore = True
      End If
      ' Only these five Tipo codes get the grid-level delegates; value cells of any other code get
      ' none.
      If (cCampo.Tipo = "CAR") Or (cCampo.Tipo = "REQ") Or (cCampo.Tipo = "STI") Or (cCampo.Tipo = "PER") Or (cCampo.Tipo = "PIC") Then
        If (Me.SuggestedHeightProvider IsNot Nothing) Then
          ' The wrapper captures cCampo and passes its Source row in place of the cell. It reads
          ' the grid delegate at call time, so later assignments to SuggestedHeightProvider take
          ' effect.
          cellValore.SuggestedHeightProvider = New DataGridViewGeneralCell.SuggestedHeightProviderDelegate(Of DataGridViewGeneralCell)(Function(sender As DataGridViewGeneralCell, iCurrentWidth As Integer) Me.SuggestedHeightProvider(cCampo.Source, iCurrentWidth))
        End If
        If (Me.CellPaintRenderer IsNot Nothing) Then
          cellValore.PaintRenderer = New DataGridViewGeneralCell.PaintRendererDelegate(Of DataGridViewGeneralCell)(Function(sender As DataGridViewGeneralCell, graphics As Drawing.Graphics, cellBounds As Drawing.Rectangle, cellState As Windows.Forms.DataGridViewElementStates, cellStyle As Windows.Forms.DataGridViewCellStyle) Me.CellPaintRenderer(cCampo.Source, graphics, cellBounds, cellState, cellStyle))
          proRefreshCellValore = True
        End If
      End If
      If cellValore.Formato <> cCampo.Formato Then
        cellValore.Formato = cCampo.Formato
        proRefreshCellValore = True
      End If

      ' Or does not short-circuit, so the state refresh always runs whatever the earlier flag
      ' holds.
      proRefreshCellValore = priRefreshCellStato(cellValore, cCampo.Titolo, cCampo.Stato) Or proRefreshCellValore

      cellValore.Value = cCampo.Valore
      cellValore.AccessibleName = cCampo.Titolo
      ' Value cells carry no tooltip; the description is shown on the title cell.
      cellValore.ToolTipText = String.Empty

      MyBase.Rows(cellValore.RowIndex).Resizable = Windows.Forms.DataGridViewTriState.True
      MyBase.Rows(cellValore.RowIndex).Height = cellValore.SuggestedHeight()
    End Function

    ''' <summary>
    ''' Reapplies the state from a title cell to its value cell. The title is taken from the title
    ''' cell's displayed Value, with Nothing becoming an empty string. The value cell is invalidated
    ''' only when its NullText was recomputed.
    ''' </summary>
    Protected Overrides Function proRefreshCellStato(cellTitolo As DataGridViewGeneralCell, cellValore As DataGridViewGeneralCell) As Boolean
      Dim sTitolo As String = If(cellTitolo.Value Is Nothing, String.Empty, cellTitolo.Value.ToString())
      Dim sStato As String = cellTitolo.Stato

      proRefreshCellStato = priRefreshCellStato(cellValore, sTitolo, sStato)
      If proRefreshCellStato Then
        Me.InvalidateCell(cellValore)
      End If
    End Function

    Protected Overridable Function proRemoveSchema() As Boolean
      Return proRemoveSchema(0, Integer.MaxValue)
    End Function

    Protected Overridable Function proRemoveSchema(iRowIndexFirst As Integer) As Boolean
      Return proRemoveSchema(iRowIndexFirst, Integer.MaxValue)
    End Function

    ''' <summary>
    ''' Hides rows instead of deleting them so that proRefreshSchema can reuse them, and always
    ''' returns True.
    ''' </summary>
    Protected Overridable Function proRemoveSchema(iRowIndexFirst As Integer, iRowIndexLast As Integer) As Boolean
      Dim iRowCount As Integer = MyBase.Rows.Count

      If iRowCount > 0 Then
        ' Clamps the end to the last row: with 8 rows and the default Integer.MaxValue, rows up to
        ' index 7 are hidden. A start at or past the row count hides nothing.
        If (iRowIndexLast >= iRowCount) Then
          iRowIndexLast = iRowCount - 1
        End If
        If (iRowIndexFirst < iRowCount) Then
          For iRowIndex As Integer = iRowIndexFirst To iRowIndexLast
            MyBase.Rows(CInt(iRowIndex)).Visible = False
          Next
        End If
      End If

      Return True
    End Function

    ''' <summary>
    ''' Recomputes NullText only when the cell's Stato differs from sStato, so a changed title alone
    ''' keeps the old text. Returns True when the text was recomputed.
    ''' </summary>
    Private Function priRefreshCellStato(cellValore As DataGridViewGeneralCell, sTitolo As String, sStato As String) As Boolean
      priRefreshCellStato = False

      Dim sNullText As String = String.Empty

      If cellValore.Stato <> sStato Then
        cellValore.Stato = sStato

        ' PIC cells use fixed texts that never include the title.
        If (cellValore.Tipo = "PIC") Then
          If Not cellValore.ReadOnly Then
            sNullText = "Fai doppio click qui per inserire un'immagine allegata..."
          Else
            sNullText = "Il campo non è modificabile dall'utente"
          End If
        Else
          If Not cellValore.ReadOnly Then
            If String.IsNullOrEmpty(sTitolo) Then
              sNullText = "Fai doppio click qui per modificare il campo..."
            Else
              ' A resource registered under this key overrides the built-in template. Either one
              ' may contain {0} for the title.
              Dim oTmp As Object = MyBase.Resource("NullText.RW*")
              sNullText = If(oTmp Is Nothing, "Fai doppio click qui per modificare il campo '{0}'...", oTmp.ToString())
            End If
          Else
            If String.IsNullOrEmpty(sTitolo) Then
              sNullText = "Il campo non è modificabile dall'utente"
            Else
              Dim oTmp As Object = MyBase.Resource("NullText.RO*")
              sNullText = If(oTmp Is Nothing, "Il campo '{0}' non è modificabile dall'utente", oTmp.ToString())
            End If
          End If
        End If

        ' Templates containing {0} are formatted with the title through GetStringFormat; all
        ' others go through GetString.
        If sNullText.Contains("{0}") Then
          sNullText = Framework.App.BaseApp.GetStringFormat(sNullText, sTitolo)
        Else
          sNullText = Framework.App.BaseApp.GetString(sNullText)
        End If

        priRefreshCellStato = True
        cellValore.NullText = sNullText
      End If
    End Function

    Public Sub New()
      MyBase.New()

      ' Registers the four state images in the base resource table, except in the designer.
      If Not Framework.App.BaseApp.DesignMode Then
        MyBase.Resource("ImageStato.RO*") = Core.Bridge.StatoCellaROZ
        MyBase.Resource("ImageStato.RW*") = Core.Bridge.StatoCellaRWZ
        MyBase.Resource("ImageStato.*R") = Core.Bridge.StatoCellaZZR
        MyBase.Resource("ImageStato.*X") = Core.Bridge.StatoCellaZZX
      End If
    End Sub

  End Class

End Namespace
