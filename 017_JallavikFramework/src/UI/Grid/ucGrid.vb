' Wraps a DataGridView (grd) that is bound through an internal BindingSource, adds a single-select
' radio column and a multi-select check column, passes grid events on to the host, and builds
' extra columns from a shared layout table. Data goes DataSource → bsInternal → grd; the Selected*
' properties go back from a grid row to its DataRowView and read fields such as the primary-key
' column. Radio state is kept in three places that must agree: iRadioCheckedRow, the radio cell
' values and objMyValue. Check state is kept in the check cell values and in colCheckedRows.
' LoadLayout always calls CleanLayout first, and columns only get a DataPropertyName if DataSource
' was set before LoadLayout runs.
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.UI.Grid
Partial Public Class ucGrid


#Region "Eventi ereditati"
    ''' <summary>
    ''' Re-raised unchanged from the matching grd handlers below, so hosts subscribe to the user
    ''' control instead of the inner grid.
    ''' </summary>
    Public Event CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

    Public Event CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

    Public Event CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

    Public Event CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
#End Region


#Region "Eventi custom"
    ''' <summary>
    ''' Raised after the control has updated its own radio or check state, so handlers already see
    ''' the new RadioCheckedRow or CheckRow value.
    ''' </summary>
    Public Event RadioCellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Event CheckCellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
#End Region

    Private sDataMember As String = String.Empty

    ''' <summary>Identificativo dei dati univoco.</summary>
    Private sPrimaryKeyName As String = "GUID"
    ''' <summary>
    ''' Index of the radio-selected grid row, -1 when none; only changed through the RadioCheckedRow
    ''' setter.
    ''' </summary>
    Private iRadioCheckedRow As Integer = -1
    ''' <summary>
    ''' Rows checked through priCheckClick; rows whose check value comes from data binding alone are
    ''' not in this list.
    ''' </summary>
    Private colCheckedRows As New List(Of DataGridViewRow)
    ''' <summary>
    ''' Backing value for MyValue, also refreshed by the RadioCheckedRow setter without raising
    ''' MyValueChanged.
    ''' </summary>
    Private objMyValue As Object = Nothing

    Public Event MyValueChanged As EventHandler

#Region "Metodi privati"

    ''' <summary>
    ''' Toggles the check cell between 0 and 1 and keeps colCheckedRows in step; Nothing or
    ''' non-numeric counts as 0 and becomes checked, while other numbers (e.g. 2) match neither
    ''' branch and are left as they are. Errors, such as a -1 header row index, are swallowed.
    ''' </summary>
    Private Sub priCheckClick(ByVal iRowIndex As Integer)
        Try
            Dim iCheck As Integer = 0
            Dim vCheck As Object = grd.Rows(iRowIndex).Cells(colCheck.Index).Value
            Dim gridRow As DataGridViewRow = grd.Rows(iRowIndex)

            If vCheck IsNot Nothing AndAlso IsNumeric(vCheck) Then
                iCheck = CInt(vCheck)
            End If

            If iCheck = 0 Then
                iCheck = 1
                If colCheckedRows.Contains(gridRow) = False Then colCheckedRows.Add(gridRow)
                grd.Rows(iRowIndex).Cells(colCheck.Index).Value = iCheck
            ElseIf iCheck = 1 Then
                iCheck = 0
                If colCheckedRows.Contains(gridRow) = True Then colCheckedRows.Remove(gridRow)
                grd.Rows(iRowIndex).Cells(colCheck.Index).Value = iCheck
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works with the RadioCheckedRow setter to give single selection: when another row is
    ''' selected, assigning the property to itself re-enters the setter for the old row, which
    ''' clears that cell and resets the index to -1 before this row's cell is toggled.
    ''' </summary>
    Private Sub priRadioClick(ByVal iRowIndex As Integer)
        Try
            ' Trace with row 2 selected and row 5 clicked: setter(5) → priRadioClick(5) →
            ' setter(2) → priRadioClick(2) clears row 2 and the index becomes -1; back in
            ' priRadioClick(5) row 5 gets text, then the setter stores 5.
            If RadioCheckedRow <> -1 AndAlso iRowIndex <> RadioCheckedRow Then
                'Forzo cambiamento valore in classe SelectableHeaderCell
                RadioCheckedRow = RadioCheckedRow
            End If

            'avvio cambiamento valore in classe SelectableHeaderCell (condizionato)
            Dim vRadio As Object = grd.Rows(iRowIndex).Cells(colRadio.Index).Value
            ' A radio cell counts as selected when it holds any value, so toggling swaps between
            ' the prompt text and Nothing.
            If vRadio Is Nothing Then
                vRadio = "Fai click per selezionare l'elemento"
            Else
                vRadio = Nothing
            End If
            grd.Rows(iRowIndex).Cells(colRadio.Index).Value = vRadio
        Catch ex As Exception

        End Try
    End Sub

#End Region


#Region "Gestori di eventi impostazioni(non ereditati da controlli di sistema)"
    ''' <summary>
    ''' Dispatches by column so that radio and check clicks update internal state first and raise
    ''' their own events, and the generic CellContentClick is raised only for the other columns.
    ''' </summary>
    Private Sub grd_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellContentClick
        Select Case e.ColumnIndex
            Case colRadio.Index
                ' A header click arrives with row index -1, which the setter's range check
                ' ignores.
                RadioCheckedRow = e.RowIndex
                RaiseEvent RadioCellContentClick(sender, e)
            Case colCheck.Index
                priCheckClick(e.RowIndex)
                RaiseEvent CheckCellContentClick(sender, e)
            Case Else
                RaiseEvent CellContentClick(sender, e)
        End Select
    End Sub

    Private Sub grd_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grd.CellDoubleClick
        RaiseEvent CellDoubleClick(sender, e)
    End Sub

    Private Sub grd_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles grd.CellValueNeeded
        RaiseEvent CellValueNeeded(sender, e)
    End Sub

    Private Sub grd_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles grd.CellValuePushed
        RaiseEvent CellValuePushed(sender, e)
    End Sub

    ''' <summary>
    ''' Only data errors from the radio column are marked cancelled; for every other column the
    ''' event arguments keep their defaults.
    ''' </summary>
    Private Sub grd_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grd.DataError
        Select Case e.ColumnIndex
            Case colRadio.Index
                e.Cancel = True
            Case Else
        End Select
    End Sub

#End Region


#Region "Metodi pubblici"
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata
        ' a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Hands out the inner grid and binding source themselves, so callers can change columns or
    ''' binding behind this control's own state.
    ''' </summary>
    Public Function GetGrid() As DataGridView
        Return grd
    End Function

    Public Function GetBindingSource() As BindingSource
        Return bsInternal
    End Function
#End Region

#Region "Proprietà pubbliche"
    ''' <summary>
    ''' Browsable(False) keeps these runtime-only properties out of the designer's property grid.
    ''' </summary>
    <ComponentModel.Browsable(False), _
    ComponentModel.Localizable(False)> _
    Public Property ColumnRadioVisible() As Boolean
        Get
            Return colRadio.Visible
        End Get
        Set(ByVal value As Boolean)
            colRadio.Visible = value
        End Set
    End Property

    <ComponentModel.Browsable(False), _
    ComponentModel.Localizable(False)> _
    Public Property ColumnCheckVisible() As Boolean
        Get
            Return colCheck.Visible
        End Get
        Set(ByVal value As Boolean)
            colCheck.Visible = value
        End Set
    End Property

    <ComponentModel.Browsable(False), _
    ComponentModel.Localizable(False)> _
    Public Property ColumnIconVisible() As Boolean
        Get
            Return colIcon.Visible
        End Get
        Set(ByVal value As Boolean)
            colIcon.Visible = value
        End Set
    End Property

    <ComponentModel.Browsable(False), _
    ComponentModel.Localizable(False)> _
    Public Property DataSource() As Object
        Get
            Return bsInternal.DataSource
        End Get
        Set(ByVal value As Object)
            Try
                bsInternal.DataSource = value

                ' Turned off before binding so the grid shows only the designer columns and those
                ' added by LoadLayout, not one column per data field.
                grd.AutoGenerateColumns = False
                grd.DataSource = bsInternal

                Dim bRadio As Boolean = ColumnRadioVisible

            Catch ex As Exception
                Throw
            End Try
        End Set
    End Property

    <ComponentModel.Browsable(False), _
    ComponentModel.Localizable(False)> _
    Public Property DataMember() As String
        Get
            Return sDataMember
        End Get
        Set(ByVal value As String)
            ' Kept in the field as well so the getter returns exactly what was last assigned.
            sDataMember = value
            bsInternal.DataMember = value
        End Set
    End Property


    <ComponentModel.Browsable(False), _
    ComponentModel.Localizable(False)> _
    Public Property Filter() As String
        Get
            Return bsInternal.Filter
        End Get
        Set(ByVal value As String)
            bsInternal.Filter = value
        End Set
    End Property

    <ComponentModel.Browsable(False), _
    ComponentModel.Localizable(False)> _
    Public Property PrimaryKeyName() As String
        Get
            Return sPrimaryKeyName
        End Get
        Set(ByVal value As String)
            sPrimaryKeyName = value
        End Set
    End Property
    ''' <summary>
    ''' Looks up the row whose PrimaryKeyName column equals key and makes it the binding source's
    ''' current position; the returned list index is used by MyValue directly as a grid row index,
    ''' and -1 means no match.
    ''' </summary>
    Public Function Find(ByVal key As Object) As Integer
        Dim iPosition As Integer = 0
        iPosition = bsInternal.Find(PrimaryKeyName, key)
        bsInternal.Position = iPosition
        Return iPosition
    End Function


    <ComponentModel.Browsable(False), _
    ComponentModel.Localizable(False)> _
    Public Property RadioCheckedRow() As Integer
        Get
            If ColumnRadioVisible = True Then
                Return iRadioCheckedRow
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Integer)
            ' Assignments are ignored while the radio column is hidden or when the index is
            ' outside 0 to Rows.Count - 1, so -1 cannot be used to clear the selection.
            If ColumnRadioVisible = True AndAlso (value >= 0 And value < grd.Rows.Count) Then
                priRadioClick(value)
                ' Assigning the already-selected row deselects it, so the radio column works as a
                ' toggle, e.g. row 3 selected and 3 assigned gives -1.
                If iRadioCheckedRow = value Then
                    'disabilito check su colonna Radio
                    iRadioCheckedRow = -1
                Else
                    'abilito check su colonna Radio
                    iRadioCheckedRow = value
                End If
                ' Re-read after the index changes, so objMyValue is the selected row's key, or
                ' Nothing once deselected.
                objMyValue = RadioCheckedGUID
            End If
        End Set
    End Property


    ''' <summary>
    ''' Default property, so grid(i) reads or sets row i's check state; a hidden check column or an
    ''' index out of range reads False and ignores writes.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False)> _
    Default Public Property CheckRow(ByVal iRowIndex As Integer) As Boolean
        Get
            If ColumnCheckVisible = True AndAlso (iRowIndex >= 0 And iRowIndex < grd.Rows.Count) Then
                Dim vCheck As Object = grd.Rows(iRowIndex).Cells(colCheck.Index).Value
                ' A Nothing cell converts to 0 and reads as unchecked; any non-zero number reads
                ' as checked.
                If CInt(vCheck) = 0 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ColumnCheckVisible = True AndAlso (iRowIndex >= 0 And iRowIndex < grd.Rows.Count) Then
                ' priCheckClick toggles, so it is called only when the current state differs from
                ' the requested one.
                If CheckRow(iRowIndex) <> value Then
                    priCheckClick(iRowIndex)
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False)> _
    Public ReadOnly Property CheckedRows() As List(Of DataGridViewRow)
        Get
            ' Returns the internal list itself; it changes as rows are checked or unchecked and is
            ' emptied by ClearChecked.
            Return colCheckedRows
        End Get
    End Property

    ''' <summary>
    ''' Gives the PrimaryKeyName field of a row only when the source is a DataSet and the row is
    ''' bound to a DataRowView; any other source, a negative index, or an error such as a missing
    ''' key column yields Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedGUID(ByVal iRowIndex As Integer) As Object
        Get
            Dim o As Object = Nothing

            Try
                If grd.RowCount > 0 And iRowIndex >= 0 Then
                    Dim vDataSource As Object = bsInternal.DataSource

                    If vDataSource IsNot Nothing Then
                        If TypeOf vDataSource Is DataSet Then
                            Dim dtsInternal As DataSet = CType(vDataSource, DataSet)

                            If TypeOf grd.Rows(iRowIndex).DataBoundItem Is DataRowView Then
                                Dim drvSelected As DataRowView = CType(grd.Rows(iRowIndex).DataBoundItem, DataRowView)
                                Dim drSelected As DataRow = drvSelected.Row

                                If drSelected IsNot Nothing Then
                                    o = drSelected(PrimaryKeyName)
                                End If
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                'Gestione dell'errore
            End Try

            Return o

        End Get
    End Property

    ''' <summary>
    ''' Uses the grid's current row; with no rows or no current row the result is Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedGUID() As Object
        Get
            If grd.RowCount > 0 And grd.CurrentRow IsNot Nothing Then
                Return SelectedGUID(grd.CurrentRow.Index)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SelectedCI() As String
        Get
            If grd.RowCount > 0 And grd.CurrentRow IsNot Nothing Then
                Return SelectedCI(grd.CurrentRow.Index)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes the CI column when the table has one, else RagioneSociale, else an empty string; a
    ''' null in the chosen column also gives an empty string and the fallback column is not tried.
    ''' </summary>
    Public ReadOnly Property SelectedCI(ByVal iRowIndex As Integer) As String
        Get
            Dim sCI As String = String.Empty

            Try
                If grd.RowCount > 0 And iRowIndex >= 0 Then
                    Dim vDataSource As Object = bsInternal.DataSource

                    If vDataSource IsNot Nothing Then
                        If TypeOf vDataSource Is DataSet Then
                            Dim dtsInternal As DataSet = CType(vDataSource, DataSet)

                            If TypeOf grd.Rows(iRowIndex).DataBoundItem Is DataRowView Then
                                Dim drvSelected As DataRowView = CType(grd.Rows(iRowIndex).DataBoundItem, DataRowView)
                                Dim drSelected As DataRow = drvSelected.Row

                                If drSelected IsNot Nothing Then
                                    ' Example: a table with both CI and RagioneSociale but CI null
                                    ' returns an empty string, not RagioneSociale.
                                    If drSelected.Table.Columns.Contains("CI") = True Then
                                        If drSelected.IsNull("CI") = False Then
                                            sCI = drSelected("CI").ToString()
                                        End If
                                    ElseIf drSelected.Table.Columns.Contains("RagioneSociale") = True Then
                                        If drSelected.IsNull("RagioneSociale") = False Then
                                            sCI = drSelected("RagioneSociale").ToString()
                                        End If
                                    Else
                                        sCI = String.Empty
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                'Gestione dell'errore
            End Try

            Return sCI

        End Get
    End Property

    ''' <summary>
    ''' Boolean Nothing is False, so no rows or no current row reads as False.
    ''' </summary>
    Public ReadOnly Property SelectedISSYS() As Boolean
        Get
            If grd.RowCount > 0 And grd.CurrentRow IsNot Nothing Then
                Return SelectedISSYS(grd.CurrentRow.Index)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' False covers every case where SYS cannot be read: other source types, a null SYS, and tables
    ''' without a SYS column.
    ''' </summary>
    Public ReadOnly Property SelectedISSYS(ByVal iRowIndex As Integer) As Boolean
        Get
            Dim isSys As Boolean = Nothing

            Try
                If grd.RowCount > 0 And iRowIndex >= 0 Then
                    Dim vDataSource As Object = bsInternal.DataSource

                    If vDataSource IsNot Nothing Then
                        If TypeOf vDataSource Is DataSet Then
                            Dim dtsInternal As DataSet = CType(vDataSource, DataSet)

                            If TypeOf grd.Rows(iRowIndex).DataBoundItem Is DataRowView Then
                                Dim drvSelected As DataRowView = CType(grd.Rows(iRowIndex).DataBoundItem, DataRowView)
                                Dim drSelected As DataRow = drvSelected.Row

                                If drSelected IsNot Nothing Then
                                    If drSelected.Table.Columns.Contains("SYS") = True Then
                                        If drSelected.IsNull("SYS") = False Then
                                            Return CBool(drSelected("SYS"))
                                        End If
                                    Else 'caso di default (esistono tabelle che non prevedono la definizione di sys come ciENTE)
                                        'return standard
                                        Return CBool(0)
                                    End If
                                End If
                            End If
                        End If

                    End If
                End If

            Catch ex As Exception
                'Gestione dell'errore
            End Try

            Return isSys
        End Get

    End Property

    ''' <summary>
    ''' Key of the radio-selected row, or Nothing when the radio column is hidden or no row is
    ''' selected.
    ''' </summary>
    Public ReadOnly Property RadioCheckedGUID() As Object
        Get
            Dim o As Object = Nothing

            Try
                If colRadio.Visible = True Then
                    ' Read through the property instead of the field, so a hidden radio column
                    ' gives -1.
                    Dim iRadioCheckedRow As Integer = RadioCheckedRow
                    If iRadioCheckedRow >= 0 Then
                        o = SelectedGUID(iRadioCheckedRow)
                    End If
                End If
            Catch ex As Exception
                'Gestione dell'errore
            End Try

            Return o
        End Get

    End Property


    ''' <summary>
    ''' Marked bindable both ways so MyValue can be bound to a data field; MyValueChanged is raised
    ''' after every assignment, even when nothing changed.
    ''' </summary>
    <System.ComponentModel.Bindable(True, System.ComponentModel.BindingDirection.TwoWay)>
    Public Property MyValue() As Object
        Get
            Return objMyValue
        End Get
        Set(ByVal value As Object)
            ' With the radio column visible the value is a key: a match selects that row via
            ' RadioCheckedRow, which also sets objMyValue; no match clears it. If the matched row
            ' is already selected, the toggle deselects it and objMyValue becomes Nothing.
            If value IsNot Nothing Then
                If ColumnRadioVisible = True Then
                    Dim iPosition As Integer = Find(value)
                    If iPosition >= 0 Then
                        RadioCheckedRow = iPosition
                    Else
                        objMyValue = Nothing
                    End If

                ElseIf ColumnCheckVisible = False Then
                    ' Reached only when both radio and check columns are hidden; a numeric value
                    ' is taken as a row index and kept only if it lies within 0 to RowCount - 1,
                    ' e.g. 7 with 5 rows gives Nothing, while non-numeric values are stored as
                    ' given. With the check column visible and the radio column hidden, objMyValue
                    ' is left unchanged.
                    If IsNumeric(value) = True Then
                        Dim idx As Integer = CInt(value)
                        If idx >= 0 And idx < grd.RowCount Then
                            objMyValue = idx
                        Else
                            objMyValue = Nothing
                        End If
                    Else
                        objMyValue = value
                    End If


                End If
            Else
                objMyValue = Nothing
            End If

            OnMyValueChanged()

        End Set
    End Property


#End Region

    ''' <summary>
    ''' Overridable so derived controls can react before or instead of raising MyValueChanged.
    ''' </summary>
    Protected Overridable Sub OnMyValueChanged()
        RaiseEvent MyValueChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's extra columns from the TableLayout rows whose CI equals sLayoutName,
    ''' ordered by ID, and returns False after logging if any step outside the per-column adds
    ''' throws, for example when the table has no rows.
    ''' </summary>
    Public Function LoadLayout(ByVal sLayoutName As String) As Boolean
        Dim bRet As Boolean = False

        Try
            CleanLayout()

            Dim dtLayout As DataTable = BaseApp.Current.LocaleDataSet.Tables("TableLayout")

            If dtLayout.Rows.Count = 0 Then Throw New Exception("La tabella TableLayout non contiene righe.")

            Dim cID As DataColumn = dtLayout.Columns("ID")
            Dim cCI As DataColumn = dtLayout.Columns("CI")

            Dim iLoop As Integer = 0
            Dim iColumnType As Integer = 0
            ' Quotes are doubled for the RowFilter expression, e.g. a'b gives " CI = 'a''b' ";
            ' Nothing is filtered as an empty name.
            Dim sFilter As String = String.Format(" CI = '{0}' ", If(sLayoutName, String.Empty).Replace("'", "''"))

            ' These settings change the shared TableLayout table itself. IDs need to be unique only
            ' within a layout, which the primary key on ID and CI enforces.
            cID.AllowDBNull = False
            cID.ReadOnly = False
            cID.Unique = False

            cCI.AllowDBNull = False
            cCI.ReadOnly = False
            cCI.Unique = False

            ' If the table already holds rows that repeat an ID and CI pair, this assignment
            ' throws and the load fails through the outer handler.
            dtLayout.PrimaryKey = {cID, cCI}

            Using dvLayout As New DataView()
                dvLayout.Table = dtLayout
                dvLayout.AllowDelete = False
                dvLayout.AllowEdit = False
                dvLayout.AllowNew = False
                dvLayout.RowFilter = sFilter
                dvLayout.Sort = " ID ASC "

                ' One array slot per matching layout row; with no rows the grid keeps only what
                ' CleanLayout left.
                Dim iCol As Integer = dvLayout.Count - 1
                If iCol >= 0 Then
                    Dim ColumnArray(iCol) As DataGridViewColumn

                    For Each drvLayout As DataRowView In dvLayout
                        Dim drLayout As DataRow = drvLayout.Row

                        ' A layout row named check configures the existing colCheck instead of
                        ' creating a column, so its array slot stays Nothing and is skipped when
                        ' adding.
                        If drLayout("ColumnName").ToString().ToLowerInvariant() = "check" Then
                            'Conversione valore Falso
                            If Not drLayout.IsNull("FalseValue") Then
                                Dim v As Object = drLayout("FalseValue")
                                ' Numeric values are stored as Integer; each of the four values
                                ' present also resets ValueType, so the last non-null one among
                                ' False, True, FalseDisabled and TrueDisabled decides it.
                                If IsNumeric(v) Then
                                    colCheck.FalseValue = CInt(v)
                                    colCheck.ValueType = GetType(Integer)
                                Else
                                    colCheck.FalseValue = v
                                    colCheck.ValueType = v.GetType()
                                End If
                            End If

                            'Conversione valore Vero
                            If Not drLayout.IsNull("TrueValue") Then
                                Dim v As Object = drLayout("TrueValue")
                                If IsNumeric(v) Then
                                    colCheck.TrueValue = CInt(v)
                                    colCheck.ValueType = GetType(Integer)
                                Else
                                    colCheck.TrueValue = v
                                    colCheck.ValueType = v.GetType()
                                End If
                            End If

                            'Conversione valore Falso Non Selezionabile
                            If Not drLayout.IsNull("FalseDisabledValue") Then
                                Dim v As Object = drLayout("FalseDisabledValue")
                                If IsNumeric(v) Then
                                    colCheck.FalseDisabledValue = CInt(v)
                                    colCheck.ValueType = GetType(Integer)
                                Else
                                    colCheck.FalseDisabledValue = v
                                    colCheck.ValueType = v.GetType()
                                End If
                            End If

                            'Conversione valore Vero Non Selezionabile
                            If Not drLayout.IsNull("TrueDisabledValue") Then
                                Dim v As Object = drLayout("TrueDisabledValue")
                                If IsNumeric(v) Then
                                    colCheck.TrueDisabledValue = CInt(v)
                                    colCheck.ValueType = GetType(Integer)
                                Else
                                    colCheck.TrueDisabledValue = v
                                    colCheck.ValueType = v.GetType()
                                End If
                            End If

                            ' The layout's ColumnName is used exactly as stored, so its case
                            ' decides which data field the check column binds to.
                            colCheck.DataPropertyName = drLayout("ColumnName").ToString


                            ' IsVisible is read only when the layout table has at least 27
                            ' columns; otherwise visibility is left as it was.
                            If dtLayout.Columns.Count >= 27 Then
                                colCheck.Visible = (drLayout.IsNull("IsVisible") = False AndAlso CBool(drLayout("IsVisible")) = True)
                            End If

                        Else
                            ' The text is implicitly converted to Integer and compared with the
                            ' DataGridViewColumnType values; an unknown type gives a plain
                            ' DataGridViewColumn.
                            iColumnType = drLayout("ColumnType").ToString()

                            Select Case iColumnType
                                Case DataGridViewColumnType.Textbox
                                    ColumnArray(iLoop) = New DataGridViewTextBoxColumn()

                                Case DataGridViewColumnType.ComboBox
                                    ColumnArray(iLoop) = New DataGridViewComboBoxColumn()
                                    DirectCast(ColumnArray(iLoop), DataGridViewComboBoxColumn).DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing

                                Case DataGridViewColumnType.CheckBox
                                    ColumnArray(iLoop) = New DataGridViewCheckBoxColumn()
                                    With DirectCast(ColumnArray(iLoop), DataGridViewCheckBoxColumn)
                                        If drLayout.IsNull("FalseValue") = False Then .FalseValue = drLayout("FalseValue")
                                        If drLayout.IsNull("TrueValue") = False Then .TrueValue = drLayout("TrueValue")
                                    End With

                                Case DataGridViewColumnType.DisableCheckBox
                                    ColumnArray(iLoop) = New DataGridViewDisableCheckBoxColumn()
                                    With DirectCast(ColumnArray(iLoop), DataGridViewDisableCheckBoxColumn)
                                        If drLayout.IsNull("FalseValue") = False Then .FalseValue = drLayout("FalseValue")
                                        If drLayout.IsNull("TrueValue") = False Then .TrueValue = drLayout("TrueValue")
                                    End With

                                Case DataGridViewColumnType.Icon
                                    ColumnArray(iLoop) = New DataGridViewImageColumn()

                                Case Else
                                    ColumnArray(iLoop) = New DataGridViewColumn()

                            End Select

                            ColumnArray(iLoop).HeaderText = drLayout("ColumnText").ToString

                            ' Binding is set only when a data source is already attached, so call
                            ' LoadLayout after DataSource to get bound columns.
                            If iLoop >= 0 AndAlso DataSource IsNot Nothing Then
                                ColumnArray(iLoop).DataPropertyName = drLayout("ColumnName").ToString
                            End If


                            ' Names follow col plus ColumnName, e.g. Descrizione gives
                            ' colDescrizione, so a layout name matching a designer column can
                            ' clash on add.
                            ColumnArray(iLoop).Name = "col" & drLayout("ColumnName").ToString

                            ' Each sizing setting is applied only when it is neither null nor
                            ' empty, and the stored value is implicitly converted to the
                            ' property's type.
                            If drLayout.IsNull("AutoSizeMode") = False AndAlso drLayout("AutoSizeMode").ToString <> String.Empty Then ColumnArray(iLoop).AutoSizeMode = drLayout("AutoSizeMode")
                            If drLayout.IsNull("DividerWidth") = False AndAlso drLayout("DividerWidth").ToString <> String.Empty Then ColumnArray(iLoop).DividerWidth = drLayout("DividerWidth")
                            If drLayout.IsNull("FillWeight") = False AndAlso drLayout("FillWeight").ToString <> String.Empty Then ColumnArray(iLoop).FillWeight = drLayout("FillWeight")
                            If drLayout.IsNull("Frozen") = False AndAlso drLayout("Frozen").ToString <> String.Empty Then ColumnArray(iLoop).Frozen = drLayout("Frozen")
                            If drLayout.IsNull("MinimumWidth") = False AndAlso drLayout("MinimumWidth").ToString <> String.Empty Then ColumnArray(iLoop).MinimumWidth = drLayout("MinimumWidth")
                            If drLayout.IsNull("Width") = False AndAlso drLayout("Width").ToString <> String.Empty Then ColumnArray(iLoop).Width = drLayout("Width")

                            If dtLayout.Columns.Count >= 27 Then
                                ColumnArray(iLoop).Visible = (drLayout.IsNull("IsVisible") = False AndAlso CBool(drLayout("IsVisible")) = True)
                            End If

                        End If

                        ' Incremented for check rows too, so slot numbers stay equal to positions
                        ' in the sorted view.
                        iLoop += 1

                    Next

                    grd.SuspendLayout()
                    ' Columns are added one at a time so that a failing column is logged and the
                    ' rest are still added; the null slots from check rows are skipped.
                    For Each c As DataGridViewColumn In ColumnArray
                        Try
                            If c IsNot Nothing Then grd.Columns.Add(c)
                        Catch ex As Exception
                            BaseApp.Current.GlobalLogger.Append(ex)
                        End Try
                    Next
                    grd.ResumeLayout()
                End If
            End Using

            ' True means the layout ran through; per-column add failures were only logged.
            bRet = True

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            bRet = False
        End Try


        Return bRet

    End Function

    ''' <summary>
    ''' Drops every grid column after the first three while keeping the current binding.
    ''' </summary>
    Public Sub CleanLayout()
        Try
            Dim o As Object = Nothing

            grd.SuspendLayout()

            ' The data source is detached first because ColumnCount cannot be set on a data-bound
            ' grid, and it is reattached afterwards.
            If grd.DataSource IsNot Nothing Then
                o = grd.DataSource
                grd.DataSource = Nothing
            End If

            'Provvedimento che serve a fare in modo che la gestione delle colonne ucGrid sia gestito in automatico
            grd.ColumnCount = 3

            If o IsNot Nothing Then
                grd.DataSource = o
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' In Finally so every SuspendLayout is matched even when the column reset throws.
            grd.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Unchecks every row in colCheckedRows; does nothing while the check column is hidden or
    ''' nothing is checked.
    ''' </summary>
    Public Sub ClearChecked()
        If ColumnCheckVisible AndAlso colCheckedRows IsNot Nothing AndAlso colCheckedRows.Count > 0 Then
            ' Indexes are copied first because unchecking removes rows from colCheckedRows, which
            ' would break a loop over that same list.
            Dim iChecked As New List(Of Integer)

            For Each r As DataGridViewRow In CheckedRows
                iChecked.Add(r.Index)
            Next

            For Each iIdx As Integer In iChecked
                ' Goes through the default property so the cell value and the list change
                ' together.
                Me.CheckRow(iIdx) = False
            Next

            iChecked.Clear()
            ' Also drops entries whose cells were not actually unchecked, for example rows whose
            ' index fell out of range.
            colCheckedRows.Clear()
        End If
    End Sub


End Class
End Namespace
