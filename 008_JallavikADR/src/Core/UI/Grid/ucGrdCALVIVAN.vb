' Lists rows of the SQLite table CALVIVAN in a virtual grid, which the user narrows with a code
' box (txtCI) and a description box (txtDS) in either filter mode or find mode, chosen by tab.
' Filter builds a WHERE fragment from the boxes through WhereADD and an ORDER BY from the header
' sort glyphs through OrderBY. It opens a clSQLiteDataRetriever and wraps it in a clCache of
' 64-row pages, and CellValueNeeded then reads every shown cell from that cache. Find instead
' loads the unfiltered table, keeping it until iRowTOT is reset, and moves the current cell to the
' next row that matches a box. Selection changes go through CurrentID, whose setter raises
' eCurrentIDChanged and eSelectionDetails for a positive ID or eSelectionNone otherwise. Query
' errors reach callers through ExceptionThrown and a False return.
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Core.UI.Enums
Imports Jallavik.ADR.Entities
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sqlite
Imports System.Data.Common

Namespace Core.UI.Grid
Public Class ucGrdCALVIVAN

#Region "UI Events"

    ''' <summary>
    ''' Raises ExceptionThrown only when a handler is stored under its key. With no subscriber, an
    ''' error caught by Filter or Find is dropped, and only the False return reports it.
    ''' </summary>
    Protected Overridable Sub OnExceptionThrown(ByVal ex As System.Exception)
        If Me.Events("ExceptionThrown") IsNot Nothing Then
            RaiseEvent ExceptionThrown(Me, New ExceptionThrownEventArgs(ex))
        End If
    End Sub

    ''' <summary>
    ''' Handlers live in the control's Events list under the string key "ExceptionThrown". That same
    ''' key must be used in the check of OnExceptionThrown and in all three accessors, or
    ''' subscribers are never invoked. The three events below follow the same pattern, each with its
    ''' own key.
    ''' </summary>
    Public Custom Event ExceptionThrown As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
        AddHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            Dim handler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("ExceptionThrown", value)
            Else
                ' When a delegate is already stored, the new one is combined with it and written
                ' back under the key, so subscribers run in the order they subscribed.
                Me.Events("ExceptionThrown") = CType([Delegate].Combine(handler, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            Dim handler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("ExceptionThrown", value)
            Else
                ' Delegate.Remove returns Nothing once the last subscriber is removed. The key
                ' then holds Nothing, which the Is Nothing checks treat as having no subscribers.
                Me.Events("ExceptionThrown") = CType([Delegate].Remove(handler, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ExceptionThrownEventArgs)
            ' The delegate is read at raise time, so a handler added or removed during a raise
            ' only affects later raises.
            Dim handler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Protected Overridable Sub OnCurrentIDChanged()
        ' Integer.MinValue is the no-selection value set by Filter, Find's caller paths and
        ' SelectionChanged. Any ID of zero or below takes this same branch and raises
        ' eSelectionNone instead of the two ID events.
        If (Me.CurrentID > 0) Then
            '
            If Me.Events("eCurrentIDChanged") IsNot Nothing Then
                RaiseEvent eCurrentIDChanged(Me, New EventArgs(Of Integer)(Me.CurrentID))
            End If
            '
            If Me.Events("eSelectionDetails") IsNot Nothing Then
                ' With no current cell, the row index is -1, and it is passed to the cache as it
                ' is.
                Dim iRowIdx As Integer = If(grdList.CurrentCell Is Nothing, -1, grdList.CurrentCell.RowIndex)
                Dim dict As New Dictionary(Of enCALVIVANColIndex, Object)(4)

                ' Walks the enum values from CALVIVAN to ID and uses each as a cache column index,
                ' just as CellValueNeeded uses e.ColumnIndex. The dictionary gets one entry per
                ' enum value in that range, keyed by column.
                For i As enCALVIVANColIndex = enCALVIVANColIndex.CALVIVAN To enCALVIVANColIndex.ID
                    Dim o As Object = memoryCache.RetrieveElement(iRowIdx, i)
                    dict.Add(i, o)
                Next

                RaiseEvent eSelectionDetails(Me, New EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))(dict))
            End If
            '
        Else
            If Me.Events("eSelectionNone") IsNot Nothing Then
                RaiseEvent eSelectionNone(Me, EventArgs.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raised with the new ID only when that ID is positive. A change to zero or below raises
    ''' eSelectionNone instead.
    ''' </summary>
    Public Custom Event eCurrentIDChanged As EventHandler(Of EventArgs(Of Integer))
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of Integer)))
            Dim handler As EventHandler(Of EventArgs(Of Integer)) = CType(Me.Events("eCurrentIDChanged"), EventHandler(Of EventArgs(Of Integer)))
            If handler Is Nothing Then
                Me.Events.AddHandler("eCurrentIDChanged", value)
            Else
                Me.Events("eCurrentIDChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of Integer)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of Integer)))
            Dim handler As EventHandler(Of EventArgs(Of Integer)) = CType(Me.Events("eCurrentIDChanged"), EventHandler(Of EventArgs(Of Integer)))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eCurrentIDChanged", value)
            Else
                Me.Events("eCurrentIDChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of Integer)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of Integer))
            Dim handler As EventHandler(Of EventArgs(Of Integer)) = CType(Me.Events("eCurrentIDChanged"), EventHandler(Of EventArgs(Of Integer)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raised with EventArgs.Empty when CurrentID changes to zero or below, for example when Filter
    ''' returns no rows.
    ''' </summary>
    Public Custom Event eSelectionNone As EventHandler
        AddHandler(ByVal value As EventHandler)
            Dim handler As EventHandler = CType(Me.Events("eSelectionNone"), EventHandler)
            If handler Is Nothing Then
                Me.Events.AddHandler("eSelectionNone", value)
            Else
                Me.Events("eSelectionNone") = CType([Delegate].Combine(handler, value), EventHandler)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            Dim handler As EventHandler = CType(Me.Events("eSelectionNone"), EventHandler)
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eSelectionNone", value)
            Else
                Me.Events("eSelectionNone") = CType([Delegate].Remove(handler, value), EventHandler)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler = CType(Me.Events("eSelectionNone"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Carries a column-to-value dictionary for the current row. The dictionary is built only while
    ''' this event has a subscriber, so otherwise its cache reads are skipped.
    ''' </summary>
    Public Custom Event eSelectionDetails As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object)))
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
            Dim handler As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))) = CType(Me.Events("eSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
            If handler Is Nothing Then
                Me.Events.AddHandler("eSelectionDetails", value)
            Else
                Me.Events("eSelectionDetails") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
            Dim handler As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))) = CType(Me.Events("eSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eSelectionDetails", value)
            Else
                Me.Events("eSelectionDetails") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object)))
            Dim handler As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))) = CType(Me.Events("eSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

    'griglia virtuale del client
    Private Const ROWSPERPAGE As Integer = 64
    ''' <summary>
    ''' Table passed to every clSQLiteDataRetriever created by Filter and Find. ROWSPERPAGE above is
    ''' the page size handed to clCache together with that retriever.
    ''' </summary>
    Private Const TABLE_NAME As String = "CALVIVAN"
    '
    Private sSelectFields As String
    ''' <summary>
    ''' Replaced by each Filter and by each Find that reloads. Cell values, IDs and selection
    ''' details are all read from it by row and column index, so it must belong to the query whose
    ''' row count was last given to grdList.
    ''' </summary>
    Private memoryCache As clCache = Nothing
    ''' <summary>
    ''' Column count of the last query. SelectedItems returns an empty list while it is zero.
    ''' </summary>
    Private iColCount As Integer = 0
    ''' <summary>
    ''' Captured once in the constructor from the "adrdata" connection, and reused by every
    ''' retriever.
    ''' </summary>
    Private sConnectionString As String = String.Empty
    ''' <summary>
    ''' Cached WHERE fragment. When it is empty, WhereADD rebuilds it from the text boxes on its
    ''' next read.
    ''' </summary>
    Private sWhereADD As String = String.Empty
    ''' <summary>
    ''' Rows currently sized into grdList. Find's scan stops at this count minus one.
    ''' </summary>
    Private iRowCount As Integer = 0
    ''' <summary>
    ''' Row count of the unfiltered table loaded by Find. Zero forces the next Find to query again.
    ''' Filter resets it because it replaces the cache, and a header click in find mode resets it
    ''' because the order changes.
    ''' </summary>
    Private iRowTOT As Integer = 0
    Private iFilterMode As enGridFilterMode
    ''' <summary>
    ''' Integer.MinValue means no current row.
    ''' </summary>
    Private iCurrentID As Integer = Integer.MinValue
    ' Header fonts are created once and shared by all header cells.
    Private fntHdrBold As Font = Nothing
    ''' <summary>
    ''' Created on the first header click from the grid's default cell font, then kept for the
    ''' control's lifetime.
    ''' </summary>
    Private fntHdrRegular As Font = Nothing
    '
    '
    ' distingue tra prima inizializzazione della griglia e successive
    Private boInit As Boolean = False

    ''' <summary>
    ''' The first column starts with an ascending glyph, so OrderBY sorts by it before any header is
    ''' clicked. The rest runs only outside design mode, so the designer never reaches BaseApp's
    ''' strings or the connection manager.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'impongo setting manuali sul grid da qui, altrimenti non ha effetto
        grdList.Columns(0).HeaderCell.SortGlyphDirection = SortOrder.Ascending
        '
        If Not BaseApp.DesignMode Then
            ' The select order fixes the cache column indexes: CALVIVAN is column 0 and Rifiuto is
            ' column 3, which is what Find assumes when it reads Cells(0) and Cells(3).
            sSelectFields = " " & BaseApp.GetString("CALVIVAN, Classe, SottoClasse, Rifiuto, ID") & " "
            '
            iFilterMode = If(tabFiltro.SelectedTab Is pagFilter, enGridFilterMode.enFilter, enGridFilterMode.enFind)
            sConnectionString = BaseApp.Current.ConnectionMan("adrdata").MyConnection.ConnectionString
            BaseApp.FixDefaultFont(Me.Controls)

        End If
        '
    End Sub

#Region "PROPRIETA'"

    ''' <summary>
    ''' Builds the ORDER BY list from each grid column's sort glyph, using the column name without
    ''' its first three characters as the field name. In design mode it returns an empty string.
    ''' </summary>
    <System.ComponentModel.Browsable(False),
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property OrderBY As String
        Get
            Dim sRet As String = String.Empty

            If Not BaseApp.DesignMode Then
                Dim availableField As String
                Dim sField As String
                Dim sortDir As SortOrder

                For Each oCol As DataGridViewColumn In grdList.Columns
                    availableField = String.Empty
                    sortDir = oCol.HeaderCell.SortGlyphDirection
                    ' Every column name must end with its database field name after a
                    ' three-character prefix. A name shorter than three characters makes Substring
                    ' throw.
                    sField = oCol.Name.Substring(3)

                    If (sortDir = SortOrder.Ascending) Then
                        availableField = sField & " ASC "
                    ElseIf (sortDir = SortOrder.Descending) Then
                        availableField = sField & " DESC "
                    End If
                    If Not String.IsNullOrEmpty(availableField) Then
                        ' Sort keys follow the grid column order, not the order in which headers
                        ' were clicked. For example, Rifiuto DESC plus CALVIVAN ASC gives " CALVIVAN ASC ,
                        ' Rifiuto DESC ".
                        sRet = If(String.IsNullOrEmpty(sRet), availableField, sRet & ", " & availableField)
                    End If
                Next

                ' When no column has a glyph, ascending code order is used, so outside design mode
                ' the query never lacks an order.
                If String.IsNullOrEmpty(sRet) Then
                    sRet = " CALVIVAN ASC "
                End If
            End If

            Return sRet

        End Get
    End Property

    <System.ComponentModel.Browsable(False),
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property WhereADD() As String
        Get

            ' The clause is built only while the cached value is empty. Once it is built, later
            ' edits to the boxes are ignored until something sets it back to empty, as
            ' buFind_Click does before each search.
            If Not BaseApp.DesignMode And String.IsNullOrEmpty(sWhereADD) Then
                ' Code text that IsNumeric rejects adds no condition, so a code box holding
                ' letters leaves the filter to the description alone, or to nothing.
                Dim sNumValue As String = txtCI.Text.Trim()
                ' Single quotes in the description are doubled to keep the text inside the SQL
                ' string literal, so d'olio becomes d''olio.
                Dim sTxtValue As String = txtDS.Text.Trim().Replace("'", "''")
                '
                If Not String.IsNullOrEmpty(sNumValue) AndAlso IsNumeric(sNumValue) Then
                    ' Six digits ask for an exact code. Fewer digits are a prefix, e.g. "1601"
                    ' gives CALVIVAN LIKE '1601%'.
                    sWhereADD = If(sNumValue.Length = 6, " (CALVIVAN = '" & sNumValue & "') ", " (CALVIVAN LIKE '" & sNumValue & "%') ")
                End If
                '
                If Not String.IsNullOrEmpty(sTxtValue) Then
                    ' When both boxes are used, the two conditions are joined with AND, so a row
                    ' must match both the code and the description.
                    If String.IsNullOrEmpty(sWhereADD) Then
                        'solo per il filtro
                        sWhereADD = " " & BaseApp.GetStringFormat("(Rifiuto LIKE '%{0}%')", sTxtValue) & " "
                    Else
                        sWhereADD = sWhereADD & " AND " & BaseApp.GetStringFormat("(Rifiuto LIKE '%{0}%')", sTxtValue) & " "
                    End If
                End If
                '
            End If

            ' Empty when both boxes are blank or the code alone is given and not numeric. Filter
            ' then passes an empty fragment to the retriever.
            Return sWhereADD
        End Get
        Set(ByVal value As String)
            sWhereADD = value
        End Set
    End Property

    ''' <summary>
    ''' Settable only from this class or a derived one. Filter and Find copy it to grdList.RowCount,
    ''' which sizes the virtual grid.
    ''' </summary>
    <System.ComponentModel.Browsable(False),
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property RowCount() As Integer
        Get
            Return iRowCount
        End Get
        Protected Set(ByVal Value As Integer)
            iRowCount = Value
        End Set
    End Property

    ' serve ai moduli di selezione autocomplete esterni
    <System.ComponentModel.Browsable(False),
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property CI() As String
        Get
            Return txtCI.Text
        End Get
        Set(ByVal Value As String)
            ' Assigning new text raises txt_TextChanged, which enables or disables buFind.
            txtCI.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting the mode selects the matching tab page and gives buFind the caption and icon of that
    ''' mode. Any mode other than enFilter is shown as find.
    ''' </summary>
    <System.ComponentModel.Browsable(False),
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overridable Property FilterMode() As enGridFilterMode
        Get
            Return iFilterMode
        End Get
        Set(ByVal value As enGridFilterMode)
            iFilterMode = value

            Select Case iFilterMode
                Case enGridFilterMode.enFilter
                    ' The page is assigned only when it differs, so a call from
                    ' tabFiltro_SelectedTabChanged does not reselect the page that just became
                    ' current.
                    If tabFiltro.SelectedTab IsNot pagFilter Then
                        tabFiltro.SelectedTab = pagFilter
                    End If
                    buFind.Text = BaseApp.GetString("&Filtra")

                    buFind.Image = My.Resources.tbrFilters16
                Case Else
                    If tabFiltro.SelectedTab IsNot pagFind Then
                        tabFiltro.SelectedTab = pagFind
                    End If
                    buFind.Text = BaseApp.GetString("&Trova")
                    buFind.Image = My.Resources.tbrFinds16
            End Select

        End Set
    End Property

    ''' <summary>
    ''' ID column of the current row, or Integer.MinValue when there is none.
    ''' </summary>
    <System.ComponentModel.Browsable(False),
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overridable Property CurrentID() As Integer
        Get
            Return iCurrentID
        End Get
        Protected Set(ByVal Value As Integer)
            ' Events fire only on an actual change. Assigning the same ID twice, as can happen
            ' when SelectionChanged and its caller both set it, raises nothing the second time.
            If iCurrentID <> Value Then
                iCurrentID = Value
                ' gestione eventi di griglia è qui 
                Call OnCurrentIDChanged()
            End If
        End Set
    End Property

#End Region

    '
    Public Function Init() As Boolean

        ' Runs once per instance. The first call reapplies the ascending glyph to the first
        ' column, and every later call returns True without touching the grid.
        If Not boInit Then
            '
            '
            ' il rimedio più semplice per il primo sort del DataSource
            grdList.Columns(0).HeaderCell.SortGlyphDirection = SortOrder.Ascending

            boInit = True
        End If
        '
        Return boInit
    End Function

    Public Function Filter() As Boolean
        ' Queries only when buFind is enabled, that is, when at least one box has non-blank text.
        Return Filter(False)
    End Function
    Public Function Filter(ByVal boForza As Boolean) As Boolean

        Dim boRit As Boolean = False
        '
        Try
            ' The current cell is cleared before the row count changes, so no cell of the old
            ' result stays current while grdList is resized.
            If grdList.CurrentCell IsNot Nothing Then
                grdList.CurrentCell = Nothing
            End If

            ' buFind is enabled only when a box has text (see txt_TextChanged). boForza lets a
            ' caller query with both boxes blank, in which case the WHERE fragment is empty and
            ' the whole table is returned.
            If buFind.Enabled Or boForza Then
                ' Resetting iRowTOT makes the next Find reload the unfiltered table, since
                ' memoryCache is about to hold the filtered rows.
                iRowTOT = 0
                Dim dtRet As clSQLiteDataRetriever = New clSQLiteDataRetriever(sConnectionString, TABLE_NAME)

                dtRet.SelectFields = sSelectFields
                dtRet.WhereADD = WhereADD
                dtRet.OrderBY = OrderBY

                ' The new cache replaces the old one over this retriever, whose RowCount and
                ' ColumnCount then size the grid and SelectedItems.
                memoryCache = New clCache(dtRet, ROWSPERPAGE)
                RowCount = dtRet.RowCount
                iColCount = dtRet.ColumnCount
            Else
                ' With no search text and no force, the grid is emptied without a query.
                RowCount = 0
            End If

            ' Assigning the row count to the virtual grid makes it request the shown cells through
            ' CellValueNeeded.
            grdList.RowCount = RowCount

            If RowCount > 0 Then
                ' The first row becomes current and its ID column becomes CurrentID. With zero
                ' rows, CurrentID goes to Integer.MinValue, which raises eSelectionNone if it held
                ' another value.
                grdList.CurrentCell = grdList.Rows(0).Cells(0)
                CurrentID = CInt(memoryCache.RetrieveElement(grdList.CurrentCell.RowIndex, enCALVIVANColIndex.ID))
            Else
                CurrentID = Integer.MinValue
            End If

            ' The filter tab's caption carries the row count of this result.
            pagFilter.Text = BaseApp.GetStringFormat("Risultati ricerca ({0})", RowCount)
            grdList.Refresh()

            boRit = True
        Catch exdbms As DbException
            Me.OnExceptionThrown(exdbms.GetBaseException())
            boRit = False
        Catch ex As Exception
            Me.OnExceptionThrown(ex)
            boRit = False
        End Try
        '
        Return boRit
        '
    End Function
    '
    Public Function Find() As Boolean

        ' Find shows the whole unfiltered table and moves the current cell to the next row
        ' matching either box, starting after the current row.
        Dim boRet As Boolean = False
        Dim iRow As Integer = 0
        Dim iCol As Integer = 0

        Try
            ' The table is queried only when iRowTOT is zero; otherwise the existing memoryCache
            ' is reused. An empty table leaves iRowTOT at zero, so it is queried again on every
            ' Find.
            If iRowTOT = 0 Then
                Dim dtRet As clSQLiteDataRetriever = New clSQLiteDataRetriever(sConnectionString, TABLE_NAME)

                dtRet.SelectFields = sSelectFields
                dtRet.WhereADD = String.Empty
                dtRet.OrderBY = OrderBY

                memoryCache = New clCache(dtRet, ROWSPERPAGE)

                iRowTOT = dtRet.RowCount
                iColCount = dtRet.ColumnCount
            End If
            ' From here on, RowCount and the grid cover every row of the table.
            RowCount = iRowTOT

            grdList.RowCount = RowCount
            grdList.Refresh()
            '
            If iRowTOT > 0 AndAlso buFind.Enabled Then
                Dim sNumValue As String = txtCI.Text.Trim()
                Dim sTxtValue As String = txtDS.Text.Trim()
                ' The scan starts one row below the current cell, so repeated Finds step through
                ' successive matches. With no current cell, it starts at row 0.
                Dim iStart As Integer = If(grdList.CurrentCell Is Nothing, 0, grdList.CurrentCell.RowIndex + 1)
                Dim row As DataGridViewRow
                '
                For i As Integer = iStart To iRowCount - 1
                    ' On a virtual grid, reading a cell's Value raises CellValueNeeded, so each
                    ' checked row is fetched through memoryCache.
                    row = grdList.Rows(i)
                    ' ricerca per UN
                    If Not String.IsNullOrEmpty(sNumValue) AndAlso IsNumeric(sNumValue) Then
                        Dim oNum As Object = row.Cells(0).Value

                        If oNum IsNot Nothing Then
                            '
                            If sNumValue.Length = 6 Then
                                If oNum.ToString() = sNumValue Then
                                    iRow = i
                                    iCol = 0
                                    Exit For
                                End If
                            Else
                                If oNum.ToString.Contains(sNumValue) Then
                                    iRow = i
                                    iCol = 0
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                    ' ricerca per Descrizione
                    If Not String.IsNullOrEmpty(sTxtValue) Then
                        ' Column 3 holds Rifiuto, the fourth field of sSelectFields.
                        Dim oTxt As Object = row.Cells(3).Value

                        ' Case is ignored, as the SQL LIKE used by Filter ignores ASCII case.
                        If oTxt IsNot Nothing AndAlso oTxt.ToString.ToUpperInvariant().Contains(sTxtValue.ToUpperInvariant()) Then
                            iRow = i
                            iCol = 3
                            Exit For
                        End If
                    End If
                Next

                ' When no row matched, iRow and iCol are still 0, so a miss makes the first cell
                ' current.
                If (iRow < 0) Then iRow = 0
                If (iRow >= 0) And (iRow <= Me.RowCount) Then
                    grdList.CurrentCell = grdList.Rows(iRow).Cells(iCol)
                    ' The row index is valid in the cache because the grid rows and the cache rows
                    ' come from the same unfiltered query.
                    CurrentID = CInt(memoryCache.RetrieveElement(grdList.CurrentCell.RowIndex, enCALVIVANColIndex.ID))
                End If
            End If
            '
            boRet = True
        Catch exdbms As DbException
            Me.OnExceptionThrown(exdbms.GetBaseException())
            boRet = False
        Catch ex As Exception
            Me.OnExceptionThrown(ex)
            boRet = False
        End Try

        Return boRet
    End Function
    '
    Public Function Copy() As Boolean

        ' Copies every row of the grid, with header text, to the clipboard, then makes column 0 of
        ' the same row current again. With no current cell it copies nothing and returns False.
        If grdList.CurrentCell Is Nothing Then Return False

        grdList.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        ' MultiSelect is on only for SelectAll and the copy. It is set to False afterwards,
        ' whatever it was before.
        grdList.MultiSelect = True
        Dim iRowIndex As Integer = grdList.CurrentCell.RowIndex
        grdList.SelectAll()
        ' The False argument means the data is not kept on the clipboard after the application
        ' exits.
        Clipboard.SetDataObject(grdList.GetClipboardContent(), False)
        grdList.MultiSelect = False
        ' Column 0 becomes current even if another column was current before the copy.
        grdList.CurrentCell = grdList.Rows(iRowIndex).Cells(0)
        CurrentID = CInt(memoryCache.RetrieveElement(grdList.CurrentCell.RowIndex, enCALVIVANColIndex.ID))
        Return True

    End Function
    '

    <Obsolete("Sostituire con proprieta' CurrentID")>
    Public Function SelectedItems() As IList(Of Integer)
        ' Collects IDs only when a cache exists, the last query had columns and SelectedRows is
        ' not empty; otherwise the list is empty.
        Dim ret As New List(Of Integer)

        Try
            If (Not memoryCache Is Nothing) AndAlso (iColCount > 0) Then
                If grdList.SelectedRows.Count > 0 Then
                    ' With MultiSelect on, each selected row gives its ID. Otherwise only the
                    ' current cell's row is used.
                    If grdList.MultiSelect Then
                        ' griglia Multiselect=True ma la propry è public quindi la variazione bisogna farla dal client
                        For Each row As DataGridViewRow In grdList.SelectedRows
                            ret.Add(CInt(memoryCache.RetrieveElement(row.Index, enCALVIVANColIndex.ID)))
                        Next
                    Else
                        ret.Add(CInt(memoryCache.RetrieveElement(grdList.CurrentCell.RowIndex, enCALVIVANColIndex.ID)))
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are logged, and the list built up to that point is returned.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return ret
    End Function
    '
#Region "Utilita' varie"
    '
    Private Sub priSetToolTip(ByRef obj As Control, ByVal iIcon As ToolTipIcon, ByVal sTitle As String, ByVal sText As String)
        ' Each call creates a new ToolTip and binds it to obj with the given icon, title and text.
        ' A Nothing control is ignored.
        If (obj IsNot Nothing) Then

            Dim tip As New ToolTip()
            With tip
                .IsBalloon = False
                .ToolTipIcon = iIcon
                .UseAnimation = True
                .UseFading = True
                .ShowAlways = True
                .ToolTipTitle = sTitle
            End With
            '
            tip.SetToolTip(obj, sText)
        End If
    End Sub
    Private Sub priUPDTipButton()
        ' Sets the warning only while buFind is disabled, with filter or find wording chosen by
        ' FilterMode. An enabled button keeps whatever tooltip it already has.
        If buFind.Enabled = False Then
            Select Case FilterMode
                Case enGridFilterMode.enFilter
                    Call priSetToolTip(buFind, ToolTipIcon.Warning, BaseApp.GetString("Attenzione"), BaseApp.GetString("Il filtro può essere applicato solo se sono presenti una parte del codice CALVIVAN o della denominazione del rifiuto"))
                Case enGridFilterMode.enFind
                    Call priSetToolTip(buFind, ToolTipIcon.Warning, BaseApp.GetString("Attenzione"), BaseApp.GetString("La ricerca è disponibile solo se sono presenti una parte del codice CALVIVAN o della denominazione del rifiuto"))
            End Select
        End If
        '
    End Sub
#End Region
    '
    Private Sub tabFiltro_SelectedTabChanged(sender As Object, e As Framework.UI.Tabs.SelectedTabChangedEventArgs) Handles tabFiltro.SelectedTabChanged
        ' Switching tab sets the matching mode and at once runs that mode's search. WhereADD is
        ' not cleared here, so Filter reuses any clause already cached.
        If Not BaseApp.DesignMode Then

            If tabFiltro.SelectedTab Is pagFilter Then
                FilterMode = enGridFilterMode.enFilter
                Call Filter()
            Else
                FilterMode = enGridFilterMode.enFind
                Call Find()
            End If
        End If
        '
    End Sub

    Private Sub buFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buFind.Click

        ' Clearing the cached clause makes Filter rebuild it from the current box text.
        WhereADD = String.Empty

        If (FilterMode = enGridFilterMode.enFilter) Then
            Call Filter()
        Else
            Call Find()
        End If

    End Sub

#Region "EVENTI di ucgrdONU"

    '
    Private Sub grdList_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles grdList.CellValueNeeded

        ' Every shown cell value comes from memoryCache by row and column index. Nothing and any
        ' exception both give an empty string, so a failed cache read shows as a blank cell.
        Try
            Dim oRes As Object

            ' Before the first query, or when the result is empty, every cell is blank.
            If RowCount > 0 AndAlso (memoryCache IsNot Nothing) Then
                oRes = memoryCache.RetrieveElement(e.RowIndex, e.ColumnIndex)
                If oRes Is Nothing Then oRes = String.Empty

                e.Value = oRes
            Else
                e.Value = String.Empty
            End If
        Catch ex As Exception
            e.Value = String.Empty
        End Try

    End Sub
    '
    Private Sub grdList_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdList.ColumnHeaderMouseClick
        ' Each click cycles the column through ascending, descending and none, shown in bold while
        ' sorted, then runs the search again so that OrderBY picks up the new glyphs.
        Dim hdr As DataGridViewColumnHeaderCell = grdList.Columns(e.ColumnIndex).HeaderCell
        ' Both fonts are created once from the grid's default cell font and shared by every
        ' header, so a later change of that font does not reach them.
        If fntHdrBold Is Nothing Then fntHdrBold = New Font(grdList.DefaultCellStyle.Font, FontStyle.Bold)
        If fntHdrRegular Is Nothing Then fntHdrRegular = New Font(grdList.DefaultCellStyle.Font, FontStyle.Regular)

        Select Case hdr.SortGlyphDirection
            Case SortOrder.Ascending
                hdr.SortGlyphDirection = SortOrder.Descending
                hdr.Style.Font = fntHdrBold
            Case SortOrder.Descending
                hdr.SortGlyphDirection = SortOrder.None
                hdr.Style.Font = fntHdrRegular
            Case SortOrder.None
                hdr.SortGlyphDirection = SortOrder.Ascending
                hdr.Style.Font = fntHdrBold
        End Select
        '
        If (FilterMode = enGridFilterMode.enFilter) Then
            ' In filter mode the query runs again in the new order. With both boxes blank, Filter
            ' finds buFind disabled and empties the grid.
            Call Filter()
        Else
            ' Find reuses its cache unless iRowTOT is zero, so it is reset here to reload the
            ' table in the new order.
            iRowTOT = 0
            Call Find()
        End If

    End Sub
    ''' <summary>
    ''' Keeps CurrentID in step with the current row's ID column. With no current cell it goes to
    ''' Integer.MinValue, which raises eSelectionNone.
    ''' </summary>
    Private Sub grdList_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdList.SelectionChanged
        '
        If grdList.CurrentCell IsNot Nothing Then
            ' memoryCache must exist whenever the grid has a current cell. Filter and Find create
            ' the cache before they set one.
            CurrentID = CInt(memoryCache.RetrieveElement(grdList.CurrentCell.RowIndex, enCALVIVANColIndex.ID))
        Else
            CurrentID = Integer.MinValue
        End If
    End Sub
    '
    Private Sub grdList_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdList.DataError
        ' Errors that carry an exception are forwarded to ExceptionThrown subscribers. Cancel is
        ' set in every case.
        If Not (e.Exception Is Nothing) Then
            Me.OnExceptionThrown(e.Exception)
        End If
        e.Cancel = True
    End Sub
#End Region

#Region "Indicazione campo attivo passaggio Mouse"
    ''' <summary>
    ''' Picks the hint passed to ADRApp.Indicate by mode (suffix 1 for filter, 2 for find) and by
    ''' whether the description box is empty. A code-only key is used when it is, and a shared key
    ''' when both boxes are in play. NotifyDefault makes buFind look like the default button until
    ''' txt_LostFocus turns that off.
    ''' </summary>
    Private Sub txtCI_GotFocus(sender As Object, e As EventArgs) Handles txtCI.GotFocus
        Dim oApp As ADRApp = ADRApp.Current

        If String.IsNullOrEmpty(txtDS.Text) Then
            If (iFilterMode = enGridFilterMode.enFilter) Then
                oApp.Indicate("HTML_ucgrdONU_txtCI_GotFocus1")
            Else
                oApp.Indicate("HTML_ucgrdONU_txtCI_GotFocus2")
            End If
        Else
            If (iFilterMode = enGridFilterMode.enFilter) Then
                oApp.Indicate("HTML_ucgrdONU_txt_GotFocus1")
            Else
                oApp.Indicate("HTML_ucgrdONU_txt_GotFocus2")
            End If
        End If

        buFind.NotifyDefault(True)
    End Sub
    ''' <summary>
    ''' Mirrors txtCI_GotFocus with the boxes swapped: a description-only hint while the code box is
    ''' empty, otherwise the same shared key.
    ''' </summary>
    Private Sub txtDS_GotFocus(sender As Object, e As EventArgs) Handles txtDS.GotFocus
        Dim oApp As ADRApp = ADRApp.Current

        If String.IsNullOrEmpty(txtCI.Text) Then
            If (iFilterMode = enGridFilterMode.enFilter) Then
                oApp.Indicate("HTML_ucgrdONU_txtDS_GotFocus1")
            Else
                oApp.Indicate("HTML_ucgrdONU_txtDS_GotFocus2")
            End If
        Else
            If (iFilterMode = enGridFilterMode.enFilter) Then
                oApp.Indicate("HTML_ucgrdONU_txt_GotFocus1")
            Else
                oApp.Indicate("HTML_ucgrdONU_txt_GotFocus2")
            End If
        End If

        buFind.NotifyDefault(True)
    End Sub

    Private Sub txt_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDS.KeyUp, txtCI.KeyUp
        ' Enter follows the same path as a click on buFind, clearing the cached WhereADD first,
        ' but only while the button is enabled.
        If buFind.Enabled AndAlso (e.KeyCode = Keys.Enter) Then
            buFind_Click(sender, e)
        End If
    End Sub
    Private Sub txt_LostFocus(sender As Object, e As EventArgs) Handles txtDS.LostFocus, txtCI.LostFocus
        buFind.NotifyDefault(False)
    End Sub
    Private Sub txt_TextChanged(sender As Object, e As EventArgs) Handles txtDS.TextChanged, txtCI.TextChanged
        ' buFind is enabled when at least one box has non-blank text. That gate controls whether
        ' Filter queries, whether Find scans and whether Enter searches.
        Dim boEnable As Boolean = Not String.IsNullOrEmpty(txtDS.Text.Trim()) OrElse Not String.IsNullOrEmpty(txtCI.Text.Trim())

        buFind.Enabled = boEnable
    End Sub
#End Region
    '
End Class
End Namespace
