' A user control that lists rows of the ONU table from an SQLite database in a DataGridView whose
' cells are filled on demand through CellValueNeeded, read from a paged clCache. It works in one
' of two modes, chosen by the tab strip. Filter turns the txtCI and txtDS text into a WHERE
' fragment and loads only the matching rows. Find loads the whole table once and moves the current
' cell forward to the next matching row. Clicking a column header cycles its sort glyph, OrderBY
' turns the glyphs into the sort clause, and the active mode reloads. Each selection change
' updates CurrentID, which raises the selection events for the host; errors are reported through
' ExceptionThrown rather than thrown to callers.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Core.UI.Enums
Imports System.ComponentModel
Imports System.Text
Imports System.Data.Common
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sqlite

Namespace Core.UI.Grid
''' <summary>
''' Hosts drive the control through Init, Filter, Find, Copy and CurrentID, and listen to its
''' events. Filter and Find catch their own errors and return False, so a host that needs the cause
''' must subscribe to ExceptionThrown.
''' </summary>
Public Class ucGrdONU

#Region "Private constants"
    ''' <summary>
    ''' Passed as the page size to every clCache created by Filter and Find.
    ''' </summary>
    Private Const ROWSPERPAGE As Integer = 64
    ''' <summary>
    ''' Table name given to every clSQLiteDataRetriever this control creates.
    ''' </summary>
    Private Const TABLE_NAME As String = "ONU"
#End Region

#Region "Private read only variables"
    ''' <summary>
    ''' Comma-separated field list built by the constructor in enum order. CellValueNeeded passes
    ''' the grid's column index straight to the cache as the field index, so the order of this list
    ''' is what maps fields to grid columns.
    ''' </summary>
    Private sSelectFields As String      'Deve essere la stessa del DataGridView
    ''' <summary>
    ''' Nothing until the first Filter or Find. Filter replaces it on every forced or enabled call,
    ''' and Find replaces it only when iRowTOT is 0.
    ''' </summary>
    Private memoryCache As clCache = Nothing
    ''' <summary>
    ''' Column count reported by the last retriever; SelectedItems returns nothing while it is 0.
    ''' </summary>
    Private iColCount As Integer = 0
    ''' <summary>
    ''' Set once by the constructor outside design mode and reused by every retriever.
    ''' </summary>
    Private sConnectionString As String = String.Empty
#End Region

#Region "Private variables"
    ''' <summary>
    ''' Cached WHERE fragment. The WhereADD getter builds it only while it is empty, so buFind_Click
    ''' clears it to force a rebuild from the current text boxes.
    ''' </summary>
    Private sWhereADD As String = String.Empty
    ''' <summary>
    ''' Number of rows the grid currently shows. Find's scan loop uses this field directly as its
    ''' upper bound.
    ''' </summary>
    Private iRowCount As Integer = 0
    ''' <summary>
    ''' Row count of the unfiltered table as loaded by Find. A value of 0 means Find must reload;
    ''' Filter and header clicks in find mode reset it to 0 for that reason.
    ''' </summary>
    Private iRowTOT As Integer = 0
    Private iFilterMode As enGridFilterMode
    ''' <summary>
    ''' Text painted over the empty grid by grdList_Paint.
    ''' </summary>
    Private sEmptyMessage As String
    ''' <summary>
    ''' Integer.MinValue marks "no selection". OnCurrentIDChanged treats any value of 0 or below as
    ''' no selection.
    ''' </summary>
    Private iCurrentID As Integer = Integer.MinValue
    ' Header fonts are created once and shared by all header cells.
    Private fntHdrBold As Font = Nothing
    Private fntHdrRegular As Font = Nothing
    ''' <summary>
    ''' Lets Init set the starting sort glyph only on its first call.
    ''' </summary>
    Private boInit As Boolean = False
#End Region

#Region "Public/Private/Protected Events"

    ''' <summary>
    ''' Raises ExceptionThrown only when at least one handler is stored; with no subscriber the
    ''' exception is not passed anywhere.
    ''' </summary>
    Protected Overridable Sub OnExceptionThrown(ByVal ex As Exception)
        If Me.Events("ExceptionThrown") IsNot Nothing Then
            RaiseEvent ExceptionThrown(Me, New ExceptionThrownEventArgs(ex))
        End If
    End Sub
    ''' <summary>
    ''' The custom events in this region keep their handlers in the control's Events list, each
    ''' under its own string key. Add combines the new delegate with the stored one, and raise
    ''' invokes the stored delegate only when one exists.
    ''' </summary>
    Public Custom Event ExceptionThrown As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
        AddHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            Dim oHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = DirectCast(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If oHandler Is Nothing Then
                Me.Events.AddHandler("ExceptionThrown", value)
            Else
                Me.Events("ExceptionThrown") = [Delegate].Combine(oHandler, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            Dim oHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = DirectCast(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If oHandler Is Nothing Then
                Me.Events.RemoveHandler("ExceptionThrown", value)
            Else
                Me.Events("ExceptionThrown") = [Delegate].Remove(oHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ExceptionThrownEventArgs)
            Dim oHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = DirectCast(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If oHandler IsNot Nothing Then
                oHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' For a positive CurrentID, raises eCurrentIDChanged and then eSelectionDetails; for any other
    ''' value it raises eSelectionNone. The details dictionary is built only when eSelectionDetails
    ''' has a subscriber, so rows are not read from the cache needlessly.
    ''' </summary>
    Protected Overridable Sub OnCurrentIDChanged()
        If CurrentID > 0 Then
            If Me.Events("eCurrentIDChanged") IsNot Nothing Then
                RaiseEvent eCurrentIDChanged(Me, New EventArgs(Of Integer)(CurrentID))
            End If
            If Me.Events("eSelectionDetails") IsNot Nothing Then
                ' Uses -1 as the row when the grid has no current cell.
                Dim iRow As Integer = If(grdList.CurrentCell Is Nothing, -1, grdList.CurrentCell.RowIndex)
                Dim dic As New Dictionary(Of enONUColIndex, Object)(29)
                ' A For loop over an enum steps through every integer from Divieto to ID, so the
                ' dictionary gets one entry per value in that range, read from the current row of
                ' the cache.
                For iIndex As enONUColIndex = enONUColIndex.Divieto To enONUColIndex.ID
                    Dim oValue As Object = memoryCache.RetrieveElement(iRow, iIndex)
                    ' Upper-cases ONUDS so subscribers receive the same text that CellValueNeeded
                    ' shows in the grid.
                    If iIndex = enONUColIndex.ONUDS AndAlso Not oValue Is Nothing Then
                        oValue = oValue.ToString.ToUpperInvariant
                    End If
                    dic.Add(iIndex, oValue)
                Next
                RaiseEvent eSelectionDetails(Me, New EventArgs(Of Dictionary(Of enONUColIndex, Object))(dic))
            End If
        Else
            If Me.Events("eSelectionNone") IsNot Nothing Then
                RaiseEvent eSelectionNone(Me, EventArgs.Empty)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Raised by OnCurrentIDChanged with the new positive ID as its argument.
    ''' </summary>
    Public Custom Event eCurrentIDChanged As EventHandler(Of EventArgs(Of Integer))
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of Integer)))
            Dim oHandler As EventHandler(Of EventArgs(Of Integer)) = DirectCast(Me.Events("eCurrentIDChanged"), EventHandler(Of EventArgs(Of Integer)))
            If oHandler Is Nothing Then
                Me.Events.AddHandler("eCurrentIDChanged", value)
            Else
                Me.Events("eCurrentIDChanged") = [Delegate].Combine(oHandler, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of Integer)))
            Dim oHandler As EventHandler(Of EventArgs(Of Integer)) = DirectCast(Me.Events("eCurrentIDChanged"), EventHandler(Of EventArgs(Of Integer)))
            If oHandler Is Nothing Then
                Me.Events.RemoveHandler("eCurrentIDChanged", value)
            Else
                Me.Events("eCurrentIDChanged") = [Delegate].Remove(oHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of Integer))
            Dim oHandler As EventHandler(Of EventArgs(Of Integer)) = DirectCast(Me.Events("eCurrentIDChanged"), EventHandler(Of EventArgs(Of Integer)))
            If oHandler IsNot Nothing Then
                oHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Raised by OnCurrentIDChanged when CurrentID drops to 0 or below, as when Filter finds no
    ''' rows.
    ''' </summary>
    Public Custom Event eSelectionNone As EventHandler
        AddHandler(ByVal value As EventHandler)
            Dim oHandler As EventHandler = DirectCast(Me.Events("eSelectionNone"), EventHandler)
            If oHandler Is Nothing Then
                Me.Events.AddHandler("eSelectionNone", value)
            Else
                Me.Events("eSelectionNone") = [Delegate].Combine(oHandler, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            Dim oHandler As EventHandler = DirectCast(Me.Events("eSelectionNone"), EventHandler)
            If oHandler Is Nothing Then
                Me.Events.RemoveHandler("eSelectionNone", value)
            Else
                Me.Events("eSelectionNone") = [Delegate].Remove(oHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim oHandler As EventHandler = DirectCast(Me.Events("eSelectionNone"), EventHandler)
            If oHandler IsNot Nothing Then
                oHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Carries the current row's values keyed by column enum; raised right after eCurrentIDChanged.
    ''' </summary>
    Public Custom Event eSelectionDetails As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object)))
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
            Dim oHandler As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))) = DirectCast(Me.Events("eSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
            If oHandler Is Nothing Then
                Me.Events.AddHandler("eSelectionDetails", value)
            Else
                Me.Events("eSelectionDetails") = [Delegate].Combine(oHandler, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
            Dim oHandler As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))) = DirectCast(Me.Events("eSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
            If oHandler Is Nothing Then
                Me.Events.RemoveHandler("eSelectionDetails", value)
            Else
                Me.Events("eSelectionDetails") = [Delegate].Remove(oHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of Dictionary(Of enONUColIndex, Object)))
            Dim oHandler As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))) = DirectCast(Me.Events("eSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
            If oHandler IsNot Nothing Then
                oHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region "Public read only properties"

    ''' <summary>
    ''' Builds the ORDER BY text from the sort glyphs of the grid columns, taken in column order. A
    ''' column named "xyzONU" sorted ascending, followed by "xyzONUDS" sorted descending, gives "ONU
    ''' ASC , ONUDS DESC ". With no glyph set it falls back to " ONU ASC ". In design mode it
    ''' returns an empty string.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable ReadOnly Property OrderBY() As String
        Get
            Dim sBuild As String = String.Empty
            If Not BaseApp.DesignMode Then
                For Each oColumn As DataGridViewColumn In grdList.Columns
                    Dim sTemp As String = String.Empty
                    If oColumn.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                        ' The field name is the column Name minus its first three characters, so
                        ' every sortable column's Name must be at least three characters long and
                        ' carry exactly that prefix.
                        sTemp = oColumn.Name.Substring(3) & " ASC "
                    ElseIf oColumn.HeaderCell.SortGlyphDirection = SortOrder.Descending Then
                        sTemp = oColumn.Name.Substring(3) & " DESC "
                    End If
                    If Not String.IsNullOrEmpty(sTemp) Then
                        If String.IsNullOrEmpty(sBuild) Then
                            sBuild = sTemp
                        Else
                            sBuild &= ", " & sTemp
                        End If
                    End If
                Next
                If String.IsNullOrEmpty(sBuild) Then
                    sBuild = " ONU ASC "
                End If
            End If
            Return sBuild
        End Get
    End Property

#Region "Public properties"
    ''' <summary>
    ''' Builds the WHERE fragment lazily from the two text boxes; once it is non-empty it is
    ''' returned unchanged until it is set back to empty. txtCI is used only when it is numeric:
    ''' four characters give an exact match and other lengths a prefix match. For example, "12"
    ''' gives " (ONU LIKE '12%') ". Non-empty txtDS text adds a contains match, joined with AND when
    ''' both boxes are used.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property WhereADD() As String
        Get
            If Not BaseApp.DesignMode And String.IsNullOrEmpty(sWhereADD) Then
                Dim sOnu As String = txtCI.Text.Trim
                Dim sDESC As String = txtDS.Text.Trim
                If Not String.IsNullOrEmpty(sOnu) AndAlso IsNumeric(sOnu) Then
                    If sOnu.Length = 4 Then
                        sWhereADD = " (ONU = '" & sOnu & "') "
                    Else
                        sWhereADD = " (ONU LIKE '" & sOnu & "%') "
                    End If
                End If
                If Not String.IsNullOrEmpty(sDESC) Then
                    If String.IsNullOrEmpty(sWhereADD) Then
                        ' Doubling single quotes keeps the typed text inside the SQL literal;
                        ' "l'a" becomes '%l''a%'.
                        sWhereADD = " " & BaseApp.GetStringFormat("(ONUDS LIKE '%{0}%')", sDESC.Replace("'", "''")) & " "
                    Else
                        sWhereADD &= " AND " & BaseApp.GetStringFormat("(ONUDS LIKE '%{0}%')", sDESC.Replace("'", "''")) & " "
                    End If
                End If
            End If
            Return sWhereADD
        End Get
        Set(ByVal Value As String)
            sWhereADD = Value
        End Set
    End Property
    ''' <summary>
    ''' Row count of the current result; CellValueNeeded returns empty cells while it is 0.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property RowCount() As Integer
        Get
            Return iRowCount
        End Get
        Protected Set(ByVal Value As Integer)
            iRowCount = Value
        End Set
    End Property
#End Region
#Region "Public properties and events"
    ''' <summary>
    ''' Reads and writes txtCI directly; setting it raises TextChanged, which recomputes whether
    ''' buFind is enabled.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CI() As String
        Get
            Return txtCI.Text
        End Get
        Set(ByVal Value As String)
            txtCI.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Besides storing the mode, the setter keeps the tab selection and the buFind caption and icon
    ''' in step. The IsNot checks skip reassigning a tab that is already selected, so this setter
    ''' and tabFiltro_SelectedTabChanged do not keep calling each other.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property FilterMode() As enGridFilterMode
        Get
            Return iFilterMode
        End Get
        Set(ByVal Value As enGridFilterMode)
            iFilterMode = Value
            If iFilterMode = enGridFilterMode.enFilter Then
                If tabFiltro.SelectedTab IsNot pagFilter Then
                    tabFiltro.SelectedTab = pagFilter
                End If
                buFind.Text = BaseApp.GetString("&Filtra")
                buFind.Image = My.Resources.tbrFilters16
            Else
                If tabFiltro.SelectedTab IsNot pagFind Then
                    tabFiltro.SelectedTab = pagFind
                End If
                buFind.Text = BaseApp.GetString("&Trova")
                buFind.Image = My.Resources.tbrFinds16
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts as the constructor's prompt; Filter replaces it with the not-found text, which the
    ''' grid paints when it has no rows.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property EmptyMessage() As String
        Get
            Return sEmptyMessage
        End Get
        Set(ByVal Value As String)
            sEmptyMessage = Value
        End Set
    End Property


    ''' <summary>
    ''' The protected setter calls OnCurrentIDChanged only when the value really changes, so
    ''' selecting another cell of the same row raises no events.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CurrentID() As Integer
        Get
            Return iCurrentID
        End Get
        Protected Set(ByVal value As Integer)
            If iCurrentID <> value Then
                iCurrentID = value
                OnCurrentIDChanged()
            End If
        End Set
    End Property

#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' Sets the ascending glyph on column 1 the first time it is called and returns True on that
    ''' call and every later one.
    ''' </summary>
    Public Function Init() As Boolean
        If Not boInit Then
            grdList.Columns(1).HeaderCell.SortGlyphDirection = SortOrder.Ascending
            boInit = True
        End If
        Return boInit
    End Function
    ''' <summary>
    ''' Filter without forcing: when buFind is disabled (both text boxes blank), the grid is emptied
    ''' instead of queried.
    ''' </summary>
    Public Function Filter() As Boolean
        Return Filter(False)
    End Function
    ''' <summary>
    ''' Queries when buFind is enabled or boForza is True; otherwise it sets RowCount to 0. It then
    ''' sizes the grid, selects the first row or clears CurrentID, and updates the tab caption with
    ''' the count. The result is False only when an exception was caught and reported.
    ''' </summary>
    Public Function Filter(ByVal boForza As Boolean) As Boolean
        Filter = False
        Try
            EmptyMessage = BaseApp.GetString("Numero ONU non trovato o denominazione non corretta")
            ' Drops the old current cell before the row count changes under it.
            If Not grdList.CurrentCell Is Nothing Then
                grdList.CurrentCell = Nothing
            End If
            If buFind.Enabled Or boForza Then
                ' The cache is about to hold only filtered rows, so the total is reset and the
                ' next Find reloads the full table.
                iRowTOT = 0
                Dim oRetriever As New clSQLiteDataRetriever(sConnectionString, TABLE_NAME)
                oRetriever.SelectFields = sSelectFields
                oRetriever.WhereADD = WhereADD
                oRetriever.OrderBY = OrderBY
                memoryCache = New clCache(oRetriever, ROWSPERPAGE)
                RowCount = oRetriever.RowCount
                iColCount = oRetriever.ColumnCount
            Else
                RowCount = 0
            End If
            ' Setting the grid's RowCount decides how many rows CellValueNeeded will be asked for.
            grdList.RowCount = RowCount
            If RowCount > 0 Then
                ' Column 1 of the first row becomes current, and its ID is read from the cache so
                ' the selection events fire at once.
                grdList.CurrentCell = grdList.Rows(0).Cells(1)
                CurrentID = CInt(memoryCache.RetrieveElement(grdList.CurrentCell.RowIndex, enONUColIndex.ID))
            Else
                CurrentID = Integer.MinValue
            End If
            pagFilter.Text = BaseApp.GetStringFormat("Risultati ricerca ({0})", RowCount)
            grdList.Refresh()
            Filter = True
        Catch ex As DbException
            ' For database errors the innermost exception is reported rather than the wrapper.
            OnExceptionThrown(ex.GetBaseException())
            Filter = False
        Catch ex As Exception
            OnExceptionThrown(ex)
            Filter = False
        End Try
    End Function
    ''' <summary>
    ''' Loads the whole table, with no WHERE, when iRowTOT is 0. It then scans forward from the row
    ''' after the current cell, so pressing Find again steps through the matches. With no match,
    ''' iTempRow and iTempCol stay 0 and the current cell moves to column 0 of the first row.
    ''' </summary>
    Public Function Find() As Boolean
        Find = False
        Dim iTempRow As Integer = 0
        Dim iTempCol As Integer = 0
        Try
            ' A nonzero iRowTOT means the cache already holds the full table in the current order,
            ' so it is reused.
            If iRowTOT = 0 Then
                Dim oRetriever As New clSQLiteDataRetriever(sConnectionString, TABLE_NAME)
                oRetriever.SelectFields = sSelectFields
                oRetriever.WhereADD = String.Empty
                oRetriever.OrderBY = OrderBY
                memoryCache = New clCache(oRetriever, ROWSPERPAGE)
                iRowTOT = oRetriever.RowCount
                iColCount = oRetriever.ColumnCount
            End If
            RowCount = iRowTOT
            grdList.RowCount = RowCount
            grdList.Refresh()
            ' The search runs only while buFind is enabled, that is, while at least one text box
            ' has non-blank text.
            If iRowTOT > 0 AndAlso buFind.Enabled Then
                Dim sOnu As String = txtCI.Text.Trim
                Dim sDESC As String = txtDS.Text.Trim
                ' Reading Cells().Value on a virtual grid raises CellValueNeeded, so the search
                ' pulls rows through the cache. Description values are therefore the upper-cased
                ' display text, so the typed description is upper-cased too.
                For iPos As Integer = If(grdList.CurrentCell Is Nothing, 0, grdList.CurrentCell.RowIndex + 1) To iRowCount - 1
                    Dim oRow As DataGridViewRow = grdList.Rows(iPos)
                    ' A four-character numeric txtCI must equal the cell text exactly. Any other
                    ' length matches anywhere in the value: "12" matches both "1203" and "3120",
                    ' whereas Filter only matches a prefix.
                    If Not String.IsNullOrEmpty(sOnu) AndAlso IsNumeric(sOnu) Then
                        Dim oData As Object = oRow.Cells(1).Value
                        If Not oData Is Nothing Then
                            If sOnu.Length = 4 Then
                                If CStr(oData.ToString()) = sOnu Then
                                    iTempRow = iPos
                                    iTempCol = 1
                                    Exit For
                                End If
                            Else
                                If CStr(oData.ToString()).Contains(sOnu) Then
                                    iTempRow = iPos
                                    iTempCol = 1
                                    Exit For
                                End If

                            End If
                        End If
                    End If
                    ' Reached only when this row did not match on txtCI, so a row is found if
                    ' either box matches. Filter, by contrast, joins the two conditions with AND.
                    If Not String.IsNullOrEmpty(sDESC) Then
                        Dim oData As Object = oRow.Cells(2).Value
                        If Not oData Is Nothing AndAlso CStr(oData.ToString()).ToUpperInvariant().Contains(sDESC.ToUpperInvariant()) Then
                            iTempRow = iPos
                            iTempCol = 2
                            Exit For
                        End If
                    End If
                Next

                If iTempRow < 0 Then
                    iTempRow = 0
                End If
                ' Moves the current cell to the match and publishes the row's ID from the cache.
                If iTempRow >= 0 And iTempRow <= RowCount Then
                    grdList.CurrentCell = grdList.Rows(iTempRow).Cells(iTempCol)
                    CurrentID = CInt(memoryCache.RetrieveElement(grdList.CurrentCell.RowIndex, enONUColIndex.ID))
                End If
            End If
            Find = True
        Catch ex As DbException
            OnExceptionThrown(ex.GetBaseException())
            Find = False
        Catch ex As Exception
            OnExceptionThrown(ex)
            Find = False
        End Try
    End Function
    ''' <summary>
    ''' Selects every cell with MultiSelect briefly on, so the clipboard gets the whole grid with
    ''' header text. Because the grid is filled on demand, this pulls every row through
    ''' CellValueNeeded and the cache. Single selection is then restored on column 1 of the row that
    ''' was current. Returns False without touching the clipboard when there is no current cell.
    ''' </summary>
    Public Function Copy() As Boolean
        If grdList.CurrentCell Is Nothing Then
            Return False
        End If
        grdList.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        grdList.MultiSelect = True
        Dim iCurrentIdx As Integer = grdList.CurrentCell.RowIndex
        grdList.SelectAll()
        ' Passing False for the copy argument means the clipboard data is not kept after the
        ' application exits.
        Clipboard.SetDataObject(grdList.GetClipboardContent(), False)
        grdList.MultiSelect = False
        grdList.CurrentCell = grdList.Rows(iCurrentIdx).Cells(1)
        CurrentID = CInt(memoryCache.RetrieveElement(grdList.CurrentCell.RowIndex, enONUColIndex.ID))
        Return True
    End Function
    ''' <summary>
    ''' Returns the IDs of the selected rows, or the current row's ID when MultiSelect is off. It
    ''' returns an empty list before the first load or with nothing selected, and any error is
    ''' logged and the list returned so far.
    ''' </summary>
    <Obsolete("Sostituire con proprieta' CurrentID")> _
    Public Function SelectedItems() As IList(Of Integer)
        Dim oList As New List(Of Integer)
        Try
            If Not memoryCache Is Nothing AndAlso iColCount > 0 AndAlso grdList.SelectedRows.Count > 0 Then
                If grdList.MultiSelect Then
                    For Each oRow As DataGridViewRow In grdList.SelectedRows
                        oList.Add(CInt(memoryCache.RetrieveElement(oRow.Index, enONUColIndex.ID)))
                    Next oRow
                Else
                    oList.Add(CInt(memoryCache.RetrieveElement(grdList.CurrentCell.RowIndex, enONUColIndex.ID)))
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return oList
    End Function




    ''' <summary>
    ''' Attaches a new non-balloon ToolTip with the given icon, title and text to the control; a
    ''' Nothing control is ignored.
    ''' </summary>
    Private Sub priSetToolTip(ByRef obj As Control, ByVal iIcon As ToolTipIcon, ByVal sTitle As String, ByVal sText As String)
        If Not obj Is Nothing Then
            Dim oToolTip As New ToolTip
            With oToolTip
                .IsBalloon = False
                .ToolTipIcon = iIcon
                .UseAnimation = True
                .UseFading = True
                .ShowAlways = True
                .ToolTipTitle = sTitle
            End With
            oToolTip.SetToolTip(obj, sText)
        End If
    End Sub
    ''' <summary>
    ''' Sets a warning tooltip on buFind, worded for the current mode, only while the button is
    ''' disabled.
    ''' </summary>
    Private Sub priUPDTipButton()
        If Not buFind.Enabled Then
            Select Case FilterMode
                Case enGridFilterMode.enFilter
                    priSetToolTip(DirectCast(buFind, Control), ToolTipIcon.Warning, BaseApp.GetString("Attenzione"), BaseApp.GetString("Il filtro può essere applicato solo se sono presenti una parte del numero ONU o della denominazione della materia"))
                Case enGridFilterMode.enFind
                    priSetToolTip(DirectCast(buFind, Control), ToolTipIcon.Warning, BaseApp.GetString("Attenzione"), BaseApp.GetString("La ricerca è disponibile solo se sono presenti una parte del numero ONU o della denominazione della materia"))
            End Select
        End If
    End Sub

#End Region

#Region "Private standard events"

    ''' <summary>
    ''' Switching tabs sets the mode and runs it at once: the filter tab re-runs Filter, and the
    ''' find tab runs Find, which also moves to the next match.
    ''' </summary>
    Private Sub tabFiltro_SelectedTabChanged(ByVal sender As Object, ByVal e As Framework.UI.Tabs.SelectedTabChangedEventArgs) Handles tabFiltro.SelectedTabChanged
        If Not BaseApp.DesignMode Then
            If tabFiltro.SelectedTab Is pagFilter Then
                FilterMode = enGridFilterMode.enFilter
                Filter()
            Else
                FilterMode = enGridFilterMode.enFind
                Find()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clearing WhereADD first makes Filter rebuild the condition from what is typed now instead of
    ''' reusing the last one.
    ''' </summary>
    Private Sub buFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFind.Click
        WhereADD = String.Empty
        If FilterMode = enGridFilterMode.enFilter Then
            Filter()
        Else
            Find()
        End If
    End Sub

    ''' <summary>
    ''' Supplies each cell by reading the cache at the same row and column index. Divieto values
    ''' "0", "2" and "255" become their own icons and any other value a placeholder image. ONUDS is
    ''' upper-cased, and an empty GI shows "indefinita" when MOV is "1". Any exception yields an
    ''' empty cell.
    ''' </summary>
    Private Sub grdList_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles grdList.CellValueNeeded
        Try
            If RowCount > 0 AndAlso Not memoryCache Is Nothing Then
                Dim oTemp As Object = memoryCache.RetrieveElement(e.RowIndex, e.ColumnIndex)
                ' Nothing becomes an empty string for every column except Divieto, whose value
                ' goes on to the image mapping.
                If oTemp Is Nothing And e.ColumnIndex <> enONUColIndex.Divieto Then
                    oTemp = String.Empty
                Else
                    Select Case e.ColumnIndex
                        Case enONUColIndex.Divieto
                            Select Case oTemp.ToString
                                Case "0"
                                    oTemp = My.Resources.Face01s16
                                Case "2"
                                    oTemp = My.Resources.Face02s16
                                Case "255"
                                    oTemp = My.Resources.Face03s16
                                Case Else
                                    oTemp = My.Resources.dummys16
                            End Select
                        Case enONUColIndex.ONUDS
                            oTemp = oTemp.ToString.ToUpperInvariant
                        Case enONUColIndex.GI
                            ' Reads MOV from the same cache row; the constructor puts MOV in the
                            ' select list so this lookup has data.
                            If String.IsNullOrEmpty(oTemp.ToString()) AndAlso memoryCache.RetrieveElement(e.RowIndex, enONUColIndex.MOV).ToString = "1" Then
                                oTemp = BaseApp.GetString("indefinita")
                            End If
                    End Select
                End If
                e.Value = oTemp
            Else
                e.Value = String.Empty
            End If
        Catch ex As Exception
            e.Value = String.Empty
        End Try
    End Sub
    ''' <summary>
    ''' Cycles the clicked column None, Ascending, Descending, None, with a bold header while
    ''' sorted. Other columns keep their glyphs, so several columns can sort at once and OrderBY
    ''' joins them in column order. Filter mode re-queries. Find mode zeroes iRowTOT so Find reloads
    ''' the full table in the new order.
    ''' </summary>
    Private Sub grdList_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdList.ColumnHeaderMouseClick
        Dim oHeaderCell As DataGridViewColumnHeaderCell = grdList.Columns(e.ColumnIndex).HeaderCell
        ' The two header fonts are built once from the grid's default font and shared by all
        ' header cells.
        If fntHdrBold Is Nothing Then fntHdrBold = New Font(grdList.DefaultCellStyle.Font, FontStyle.Bold)
        If fntHdrRegular Is Nothing Then fntHdrRegular = New Font(grdList.DefaultCellStyle.Font, FontStyle.Regular)
        Select Case oHeaderCell.SortGlyphDirection
            Case SortOrder.Ascending
                oHeaderCell.SortGlyphDirection = SortOrder.Descending
                oHeaderCell.Style.Font = fntHdrBold
            Case SortOrder.Descending
                oHeaderCell.SortGlyphDirection = SortOrder.None
                oHeaderCell.Style.Font = fntHdrRegular
            Case SortOrder.None
                oHeaderCell.SortGlyphDirection = SortOrder.Ascending
                oHeaderCell.Style.Font = fntHdrBold
        End Select
        If FilterMode = enGridFilterMode.enFilter Then
            Filter()
        Else
            iRowTOT = 0
            Find()
        End If
    End Sub
    ''' <summary>
    ''' Keeps CurrentID in step with the grid: the current row's ID from the cache, or
    ''' Integer.MinValue when there is no current cell.
    ''' </summary>
    Private Sub grdList_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdList.SelectionChanged
        If Not grdList.CurrentCell Is Nothing Then
            CurrentID = CInt(memoryCache.RetrieveElement(grdList.CurrentCell.RowIndex, enONUColIndex.ID))
        Else
            CurrentID = Integer.MinValue
        End If

    End Sub
    ''' <summary>
    ''' When the grid has no rows and EmptyMessage is set, paints the area below the column headers
    ''' white. It then writes the message top-left in a 20-point font of the grid's font family,
    ''' with word trimming.
    ''' </summary>
    Private Sub grdList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grdList.Paint
        Dim oGrid As DataGridView = DirectCast(sender, DataGridView)
        Try
            If oGrid.Rows.Count = 0 AndAlso Not String.IsNullOrEmpty(EmptyMessage) Then
                Using oFont As New Font(oGrid.Font.OriginalFontName, 20)
                    Dim oGraph As Graphics = e.Graphics
                    Dim oPoint As New Point(0, oGrid.ColumnHeadersHeight)
                    Dim oSize As New Size(oGrid.Width, oGrid.Height)
                    Dim oRect As New Rectangle(oPoint, oSize)

                    oGraph.FillRectangle(Brushes.White, oRect)

                    Using oStringFormat As New StringFormat
                        With oStringFormat
                            .Alignment = StringAlignment.Near
                            .LineAlignment = StringAlignment.Near
                            .Trimming = StringTrimming.Word
                        End With

                        oGraph.DrawString(EmptyMessage, oFont, Brushes.Black, oRect, oStringFormat)
                    End Using
                End Using
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reports the grid's data error through ExceptionThrown and sets Cancel so the grid does not
    ''' raise its own error dialog.
    ''' </summary>
    Private Sub grdList_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdList.DataError
        If Not e.Exception Is Nothing Then
            OnExceptionThrown(e.Exception)
        End If
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Asks the application to show a help indication chosen by the mode and by whether txtDS is
    ''' empty. NotifyDefault(True) shows buFind as the default button while a text box has focus.
    ''' </summary>
    Private Sub txtCI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCI.GotFocus
        Dim oApp As ADRApp = BaseApp(Of ADRApp).Current
        If String.IsNullOrEmpty(txtDS.Text) Then
            If iFilterMode = enGridFilterMode.enFilter Then
                oApp.Indicate("HTML_ucgrdONU_txtCI_GotFocus1")
            Else
                oApp.Indicate("HTML_ucgrdONU_txtCI_GotFocus2")
            End If
        Else
            If iFilterMode = enGridFilterMode.enFilter Then
                oApp.Indicate("HTML_ucgrdONU_txt_GotFocus1")
            Else
                oApp.Indicate("HTML_ucgrdONU_txt_GotFocus2")
            End If
        End If
        buFind.NotifyDefault(True)
    End Sub
    ''' <summary>
    ''' Mirror of txtCI_GotFocus, choosing the indication by whether txtCI is empty.
    ''' </summary>
    Private Sub txtDS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDS.GotFocus
        Dim oApp As ADRApp = BaseApp(Of ADRApp).Current
        If String.IsNullOrEmpty(txtCI.Text) Then
            If iFilterMode = enGridFilterMode.enFilter Then
                oApp.Indicate("HTML_ucgrdONU_txtDS_GotFocus1")
            Else
                oApp.Indicate("HTML_ucgrdONU_txtDS_GotFocus2")
            End If
        Else
            If iFilterMode = enGridFilterMode.enFilter Then
                oApp.Indicate("HTML_ucgrdONU_txt_GotFocus1")
            Else
                oApp.Indicate("HTML_ucgrdONU_txt_GotFocus2")
            End If
        End If
        buFind.NotifyDefault(True)
    End Sub
    ''' <summary>
    ''' Enter in either text box acts as a click on buFind, but only while the button is enabled.
    ''' </summary>
    Private Sub txt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCI.KeyUp, txtDS.KeyUp
        If buFind.Enabled Then
            If e.KeyCode = Keys.Enter Then
                buFind_Click(sender, e)
            End If
        End If
    End Sub
    Private Sub txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCI.LostFocus, txtDS.LostFocus
        buFind.NotifyDefault(False)
    End Sub
    ''' <summary>
    ''' buFind is enabled when either box has non-blank text. This flag gates Filter without
    ''' forcing, Find's search and the Enter key.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCI.TextChanged, txtDS.TextChanged
        buFind.Enabled = (Not String.IsNullOrEmpty(txtCI.Text.Trim()) OrElse Not String.IsNullOrEmpty(txtDS.Text.Trim()))
    End Sub
#End Region

    ''' <summary>
    ''' Sets the starting ascending glyph on column 1. Outside design mode it also builds the select
    ''' list, takes the starting mode from the selected tab, sets the prompt, reads the connection
    ''' string and fixes the fonts. Filter and Find depend on sSelectFields and sConnectionString
    ''' set here.
    ''' </summary>
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        grdList.Columns(1).HeaderCell.SortGlyphDirection = SortOrder.Ascending

        If Not BaseApp.DesignMode Then
            Dim oBuilder As StringBuilder = Nothing
            ' Field names come from the enum member names in enum order (MOV included, which the GI column reads). The ONUDS entry is taken
            ' from GetString("ONUDS") instead of the member name.
            For iIndex As enONUColIndex = enONUColIndex.Divieto To enONUColIndex.MOV
                Dim sTemp As String = iIndex.ToString
                If iIndex = enONUColIndex.ONUDS Then
                    sTemp = BaseApp.GetString("ONUDS")
                End If
                ' Fields are joined with " , ", so two members A and B give "A , B".
                If oBuilder Is Nothing Then
                    oBuilder = New StringBuilder(sTemp)
                Else
                    oBuilder.Append(" , ")
                    oBuilder.Append(sTemp)
                End If
            Next

            sSelectFields = If(oBuilder Is Nothing, String.Empty, oBuilder.ToString())
            ' Assigns the field instead of the property so the setter's tab switching and button
            ' updates do not run during construction.
            iFilterMode = If(tabFiltro.SelectedTab Is pagFilter, enGridFilterMode.enFilter, enGridFilterMode.enFind)
            EmptyMessage = BaseApp.GetString("Inserisci il numero ONU o parte della descrizione per eseguire la ricerca")
            ' The "adrdata" connection must be registered with the application's ConnectionMan;
            ' its string is read once here.
            sConnectionString = BaseApp.Current.ConnectionMan("adrdata").MyConnection.ConnectionString
            BaseApp.FixDefaultFont(Me.Controls)
        End If
    End Sub
End Class
End Namespace
