' Hosts rtfEditor editing controls inside grid cells and adds keyboard row jumping, row expand and
' collapse, and cell Stato propagation on top of DataGridViewSpecial. When an rtfEditor is shown,
' the grid gives it the spell checker and menu stored by SetChecker and SetMenu, enlarges the row
' to fit it, and drops the editor reference when editing ends. Each custom event keeps its
' delegate in the component's Events list under a string key, and the On methods raise it only
' when a handler is stored. Rows are treated as pairs: odd-indexed rows are toggled by GUID, and a
' number typed with Control held selects row 2n-1. KeyDown fills a digit buffer through
' ControlPressed and ControlRowIndex, and KeyUp reads and clears that buffer.
Option Explicit On

Imports Jallavik.Framework.UI.Grid
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.RTF
Public Class rtfDataGridView
    Inherits DataGridViewSpecial

    ''' <summary>
    ''' Spell checker given to each rtfEditor at the moment it is shown, so it must be set through
    ''' SetChecker before editing starts; it stays Nothing until then.
    ''' </summary>
    Dim cChecker As Jallavik.Framework.NetSpell.SpellChecker.Spelling = Nothing
    ''' <summary>
    ''' Menu item given to each rtfEditor as it is shown; the parameterless SetMenu stores Nothing
    ''' here.
    ''' </summary>
    Dim mnuContesto As ToolStripMenuItem = Nothing
    ''' <summary>
    ''' Records whether the key handlers are attached to the grid itself, so they are added or
    ''' removed only when the requested value differs and are never attached twice.
    ''' </summary>
    Dim boEnableControlKeyShortcutsInside As Boolean = False
    ''' <summary>
    ''' Same guard for handlers attached to a form, with KeyPreview turned on while enabled.
    ''' </summary>
    Dim boEnableControlKeyShortcutsOutside As Boolean = False
    ''' <summary>
    ''' Holds the rtfEditor currently editing a cell; set in OnEditingControlShowing and reset to
    ''' Nothing in OnCellEndEdit.
    ''' </summary>
    Dim rtfCellRTFEditor As rtfEditor = Nothing 'Validare tutto il codice
    ''' <summary>
    ''' Created on the first Resource assignment; until then every Resource read returns Nothing.
    ''' </summary>
    Dim dicResources As Dictionary(Of String, Object) = Nothing
    Dim boHelpSystem As Boolean = False
    Dim tipCustom As ToolTip = Nothing
    ''' <summary>
    ''' True while Control is held; each change of this flag through ControlPressed empties
    ''' sControlRowIndex.
    ''' </summary>
    Dim boControlPressed As Boolean = False
    ''' <summary>
    ''' Digits typed while Control is held, kept as text so KeyUp can check the length and numeric
    ''' form before converting.
    ''' </summary>
    Dim sControlRowIndex As String = String.Empty

#Region " Special Editing control "
    ''' <summary>
    ''' Does nothing when no eSpecialEditing handler is stored, so the event args are built only
    ''' when someone listens. A missing argument is built from the cell's own column and row
    ''' indexes, and the cell rather than the grid is passed as sender.
    ''' </summary>
    Protected Friend Overridable Overloads Sub OnSpecialEditing(ByVal cell As DataGridViewCell, ByVal e As DataGridViewCellEventArgs)
        If Not MyBase.Events("eSpecialEditing") Is Nothing Then
            If e Is Nothing Then
                e = New DataGridViewCellEventArgs(cell.ColumnIndex, cell.RowIndex)
            End If
            RaiseEvent eSpecialEditing(cell, e)
        End If

    End Sub

    ''' <summary>
    ''' Shortcut that lets the other overload build the event args from the cell position.
    ''' </summary>
    Protected Friend Overridable Overloads Sub OnSpecialEditing(ByVal cell As DataGridViewCell)
        OnSpecialEditing(cell, Nothing)
    End Sub

    ''' <summary>
    ''' Add combines the new delegate with the stored one, so handlers run in subscription order;
    ''' Remove takes one occurrence out with Delegate.Remove, and when the last one goes the entry
    ''' holds Nothing, which the raise and the On method treat as no handler. The other custom
    ''' events below follow the same pattern with their own keys.
    ''' </summary>
    Public Custom Event eSpecialEditing As EventHandler(Of DataGridViewCellEventArgs)
        AddHandler(ByVal value As EventHandler(Of DataGridViewCellEventArgs))
            Dim handler As EventHandler(Of DataGridViewCellEventArgs) = CType(Me.Events("eSpecialEditing"), EventHandler(Of DataGridViewCellEventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("eSpecialEditing", value)
            Else
                Me.Events("eSpecialEditing") = CType([Delegate].Combine(handler, value), EventHandler(Of DataGridViewCellEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of DataGridViewCellEventArgs))
            Dim handler As EventHandler(Of DataGridViewCellEventArgs) = CType(Me.Events("eSpecialEditing"), EventHandler(Of DataGridViewCellEventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eSpecialEditing", value)
            Else
                Me.Events("eSpecialEditing") = CType([Delegate].Remove(handler, value), EventHandler(Of DataGridViewCellEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            ' The delegate is read from the Events list at raise time, so an empty entry makes
            ' raising a no-op instead of throwing.
            Dim handler As EventHandler(Of DataGridViewCellEventArgs) = CType(Me.Events("eSpecialEditing"), EventHandler(Of DataGridViewCellEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region " EditingControlShowing control "

    ''' <summary>
    ''' Acts only for rtfEditor editing controls; any other control gets no handling here. The base
    ''' implementation is not called, so the standard EditingControlShowing event is not raised by
    ''' this grid, and listeners must use eEditingControlShowing instead.
    ''' </summary>
    Protected Overrides Sub OnEditingControlShowing(ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs)
        If TypeOf e.Control Is rtfEditor Then
            If Not MyBase.Events("eEditingControlShowing") Is Nothing Then
                ' Raised before the editor receives the checker, menu and sizing, so handlers see
                ' it unconfigured.
                RaiseEvent eEditingControlShowing(Me, e)
            End If
            ' Kept so that OnCellEndEdit can tell an rtfEditor was active and remove its context
            ' menu from the cell.
            CellRTFEditor = DirectCast(e.Control, rtfEditor)
            CellRTFEditor.SetChecker(cChecker)
            CellRTFEditor.SetMenu(mnuContesto)
            ' The editor's legacy ContextMenu goes on the control and its ContextMenuStrip goes on
            ' the current cell; the strip is taken off the cell again when editing ends.
            e.Control.ContextMenu = CellRTFEditor.MyOLDContextMenu
            e.Control.Dock = DockStyle.Fill
            CurrentCell.ContextMenuStrip = CellRTFEditor.MyContextMenu
            CellRTFEditor.AccessibleName = CurrentCell.AccessibilityObject.Name
            ' The row only grows, and only when the editor's suggested size fits inside the client
            ' area. With a client height of 300 and a row of 40, a suggestion of 120 sets the row
            ' to 120, while 350 or 30 leaves it at 40.
            Dim iSize As Integer = CellRTFEditor.SuggestedSize()
            If iSize < ClientSize.Height Then
                If CurrentRow.Height < iSize Then
                    CurrentRow.Height = iSize
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Carries the editing control args for rtfEditor editors only, with the grid as sender.
    ''' </summary>
    Public Custom Event eEditingControlShowing As EventHandler(Of DataGridViewEditingControlShowingEventArgs)
        AddHandler(ByVal value As EventHandler(Of DataGridViewEditingControlShowingEventArgs))
            Dim handler As EventHandler(Of DataGridViewEditingControlShowingEventArgs) = CType(Me.Events("eEditingControlShowing"), EventHandler(Of DataGridViewEditingControlShowingEventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("eEditingControlShowing", value)
            Else
                Me.Events("eEditingControlShowing") = CType([Delegate].Combine(handler, value), EventHandler(Of DataGridViewEditingControlShowingEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of DataGridViewEditingControlShowingEventArgs))
            Dim handler As EventHandler(Of DataGridViewEditingControlShowingEventArgs) = CType(Me.Events("eEditingControlShowing"), EventHandler(Of DataGridViewEditingControlShowingEventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eEditingControlShowing", value)
            Else
                Me.Events("eEditingControlShowing") = CType([Delegate].Remove(handler, value), EventHandler(Of DataGridViewEditingControlShowingEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
            Dim handler As EventHandler(Of DataGridViewEditingControlShowingEventArgs) = CType(Me.Events("eEditingControlShowing"), EventHandler(Of DataGridViewEditingControlShowingEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region " Cell end edit control "

    ''' <summary>
    ''' The base OnCellEndEdit is not called, so the standard CellEndEdit event is not raised here.
    ''' Clearing the editor reference and the cell's context menu strip happens on every end edit,
    ''' before any handler check.
    ''' </summary>
    Protected Overrides Sub OnCellEndEdit(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If Not CellRTFEditor Is Nothing Then
            CellRTFEditor = Nothing
            CurrentCell.ContextMenuStrip = Nothing
        End If

        ' The row height is recalculated only when an eCellEndEdit handler exists and both indexes
        ' are valid, so without a handler the row keeps the height set while editing.
        If Not MyBase.Events("eCellEndEdit") Is Nothing AndAlso Not e Is Nothing AndAlso _
            e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            ' DirectCast throws InvalidCastException if the edited cell is not a
            ' DataGridViewGeneralCell, so this path expects general cells in every editable
            ' column.
            Dim cell As DataGridViewGeneralCell = DirectCast(Me.Item(e.ColumnIndex, e.RowIndex), DataGridViewGeneralCell)
            Rows(e.RowIndex).Height = cell.SuggestedHeight()

            ' The edited cell is passed as sender, matching eSpecialEditing.
            RaiseEvent eCellEndEdit(cell, e)
        End If
    End Sub

    Public Custom Event eCellEndEdit As EventHandler(Of DataGridViewCellEventArgs)
        AddHandler(ByVal value As EventHandler(Of DataGridViewCellEventArgs))
            Dim handler As EventHandler(Of DataGridViewCellEventArgs) = CType(Me.Events("eCellEndEdit"), EventHandler(Of DataGridViewCellEventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("eCellEndEdit", value)
            Else
                Me.Events("eCellEndEdit") = CType([Delegate].Combine(handler, value), EventHandler(Of DataGridViewCellEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of DataGridViewCellEventArgs))
            Dim handler As EventHandler(Of DataGridViewCellEventArgs) = CType(Me.Events("eCellEndEdit"), EventHandler(Of DataGridViewCellEventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eCellEndEdit", value)
            Else
                Me.Events("eCellEndEdit") = CType([Delegate].Remove(handler, value), EventHandler(Of DataGridViewCellEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            Dim handler As EventHandler(Of DataGridViewCellEventArgs) = CType(Me.Events("eCellEndEdit"), EventHandler(Of DataGridViewCellEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region " Changing cell state control "
    ''' <summary>
    ''' Returns False without touching the cell when no handler is stored. Otherwise the handler
    ''' receives the current Stato, may cancel or replace the value, and when not cancelled the new
    ''' value is written back and copied to every other general cell in the same column with the
    ''' same GUID. For example, a handler that sets Value to "B" gives this cell and its GUID
    ''' siblings "B" and returns True.
    ''' </summary>
    Protected Friend Overridable Overloads Function OnChangingCellStateReadWrite(ByVal cell As DataGridViewGeneralCell) As Boolean
        Dim boReturn As Boolean = False

        If Not MyBase.Events("eChangingCellStateReadWrite") Is Nothing Then
            Dim e As New CancelEventArgs(Of String)(cell.Stato)
            RaiseEvent eChangingCellStateReadWrite(cell, e)
            boReturn = Not e.Cancel
            If boReturn Then
                cell.Stato = e.Value
                ' The result of the propagation is ignored; the function reports only whether the
                ' change was accepted.
                proRefreshCellStato(cell)
            End If
        End If
        Return boReturn
    End Function

    ''' <summary>
    ''' Handlers get a CancelEventArgs(Of String) whose Value starts as the cell's Stato.
    ''' </summary>
    Public Custom Event eChangingCellStateReadWrite As EventHandler(Of CancelEventArgs(Of String))
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of String)))
            Dim handler As EventHandler(Of CancelEventArgs(Of String)) = CType(Me.Events("eChangingCellStateReadWrite"), EventHandler(Of CancelEventArgs(Of String)))
            If handler Is Nothing Then
                Me.Events.AddHandler("eChangingCellStateReadWrite", value)
            Else
                Me.Events("eChangingCellStateReadWrite") = CType([Delegate].Combine(handler, value), EventHandler(Of CancelEventArgs(Of String)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of String)))
            Dim handler As EventHandler(Of CancelEventArgs(Of String)) = CType(Me.Events("eChangingCellStateReadWrite"), EventHandler(Of CancelEventArgs(Of String)))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eChangingCellStateReadWrite", value)
            Else
                Me.Events("eChangingCellStateReadWrite") = CType([Delegate].Remove(handler, value), EventHandler(Of CancelEventArgs(Of String)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
            Dim handler As EventHandler(Of CancelEventArgs(Of String)) = CType(Me.Events("eChangingCellStateReadWrite"), EventHandler(Of CancelEventArgs(Of String)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Same veto and replace flow as OnChangingCellStateReadWrite, but the new Stato stays on this
    ''' cell only and is not copied to cells sharing its GUID.
    ''' </summary>
    Protected Friend Overridable Overloads Function OnChangingCellStateScope(ByVal cell As DataGridViewGeneralCell) As Boolean
        Dim boReturn As Boolean = False

        If Not MyBase.Events("eChangingCellStateScope") Is Nothing Then
            Dim e As New CancelEventArgs(Of String)(cell.Stato)
            RaiseEvent eChangingCellStateScope(cell, e)
            boReturn = Not e.Cancel
            If boReturn Then
                cell.Stato = e.Value
            End If
        End If
        Return boReturn
    End Function

    ''' <summary>
    ''' Handlers get the cell as sender and may set Cancel to keep the old Stato.
    ''' </summary>
    Public Custom Event eChangingCellStateScope As EventHandler(Of CancelEventArgs(Of String))
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of String)))
            Dim handler As EventHandler(Of CancelEventArgs(Of String)) = CType(Me.Events("eChangingCellStateScope"), EventHandler(Of CancelEventArgs(Of String)))
            If handler Is Nothing Then
                Me.Events.AddHandler("eChangingCellStateScope", value)
            Else
                Me.Events("eChangingCellStateScope") = CType([Delegate].Combine(handler, value), EventHandler(Of CancelEventArgs(Of String)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of String)))
            Dim handler As EventHandler(Of CancelEventArgs(Of String)) = CType(Me.Events("eChangingCellStateScope"), EventHandler(Of CancelEventArgs(Of String)))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eChangingCellStateScope", value)
            Else
                Me.Events("eChangingCellStateScope") = CType([Delegate].Remove(handler, value), EventHandler(Of CancelEventArgs(Of String)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
            Dim handler As EventHandler(Of CancelEventArgs(Of String)) = CType(Me.Events("eChangingCellStateScope"), EventHandler(Of CancelEventArgs(Of String)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region " Public Subroutines "

    ''' <summary>
    ''' Only the reference is stored; editors already open keep the checker they got, and the new
    ''' one reaches editors shown afterwards. ByRef has no effect because the parameter is never
    ''' reassigned.
    ''' </summary>
    Public Sub SetChecker(ByRef chk As Jallavik.Framework.NetSpell.SpellChecker.Spelling)
        cChecker = chk
    End Sub

    ''' <summary>
    ''' Same timing as SetChecker: the menu is handed to the next rtfEditor shown.
    ''' </summary>
    Public Sub SetMenu(ByRef mnu As ToolStripMenuItem)
        mnuContesto = mnu
    End Sub

    ''' <summary>The editors shown afterwards build their own context menu.</summary>
    Public Sub SetMenu()
        Me.SetMenu(Nothing)
    End Sub

    ''' <summary>
    ''' Questo metodo permette di cambiare lo stato di visualizzazione della riga (visibile/nascosta) attraverso il
    ''' valore del proprio indice
    ''' </summary>
    ''' <param name="iRowIndex">Indice della riga della quale visualizzare o nascondere i campi</param>
    ''' <remarks>Questo metodo è state pensato per poter nascondere o mostrare le righe contenenti il valore dei campi dell'assessment</remarks>
    Public Sub ExpandCollapseRow(ByVal iRowIndex As Integer)
        ' When the row's first cell is a general cell with a non-empty GUID, the GUID overload
        ' toggles the odd-indexed rows sharing it, which leaves an even-indexed row itself
        ' unchanged; otherwise only this row is toggled. For example, if row 2 has GUID G and rows
        ' 3 and 5 also have G, rows 3 and 5 flip visibility while row 2 stays. Any exception, such
        ' as an index out of range, is swallowed and nothing happens.
        Try
            Dim gCellGUID As Guid = Guid.Empty
            If TypeOf Me.Rows(iRowIndex).Cells(0) Is DataGridViewGeneralCell Then
                gCellGUID = CType(Me.Rows(iRowIndex).Cells(0), DataGridViewGeneralCell).GUID
            End If
            If gCellGUID = Guid.Empty Then
                Me.Rows(iRowIndex).Visible = Not Me.Rows(iRowIndex).Visible
            Else
                ExpandCollapseRow(gCellGUID)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Questo metodo permette di cambiare lo stato di visualizzazione della riga (visibile/nascosta) attraverso il
    ''' valore del GUID dell'elemento
    ''' </summary>
    ''' <param name="gCellGUID">GUID dell'elemento della quale visualizzare o nascondere le righe di visualizzazione dei valori</param>
    ''' <remarks>Questo metodo è state pensato per poter nascondere o mostrare le righe contenenti il valore dei campi dell'assessment</remarks>
    Public Sub ExpandCollapseRow(ByVal gCellGUID As Guid)
        ' Every row is scanned, so all matching odd rows are toggled, not just the first. An
        ' exception stops the scan and keeps the toggles already made.
        Try
            For Each curRow As DataGridViewRow In Me.Rows
                ' Only odd indexes are considered, since the value rows of each pair sit at odd
                ' positions.
                If (curRow.Index Mod 2 <> 0) AndAlso TypeOf curRow.Cells(0) Is DataGridViewGeneralCell Then
                    Dim gGUID As Guid = CType(curRow.Cells(0), DataGridViewGeneralCell).GUID
                    If gCellGUID = gGUID Then
                        curRow.Visible = Not curRow.Visible
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Questo metodo permette di abilitare la gestione della tastiera per la navigazione all'interno della griglia
    ''' al fine di poter specificare la riga, trasformando la digitazione dei tasti selezionati in numero e cercando
    ''' la riga associata (il valore inserito deve essere doppio per la bust la totalità delle righe della griglia)
    ''' </summary>
    ''' <param name="boValue">Se deve essere abilitata l'intercettazione degli eventi oppure no</param>
    ''' <returns>Se l'intercettazione degli eventi è abilitata o meno</returns>
    Public Function EnableControlKeyShortcutsInside(ByVal boValue As Boolean) As Boolean
        ' Returns the resulting state, which equals boValue; repeated calls with the same value
        ' change nothing.
        If boEnableControlKeyShortcutsInside <> boValue Then
            boEnableControlKeyShortcutsInside = boValue
            If boEnableControlKeyShortcutsInside Then
                AddHandler Me.KeyDown, AddressOf Me.Control_KeyDown
                AddHandler Me.KeyUp, AddressOf Me.Control_KeyUp
            Else
                RemoveHandler Me.KeyDown, AddressOf Me.Control_KeyDown
                RemoveHandler Me.KeyUp, AddressOf Me.Control_KeyUp
            End If
        End If
        Return boEnableControlKeyShortcutsInside
    End Function

    ''' <summary>
    ''' Questo metodo permette di abilitare la gestione della tastiera per la navigazione all'interno della griglia
    ''' al fine di poter specificare la riga, trasformando la digitazione dei tasti selezionati in numero e cercando
    ''' la riga associata (il valore inserito deve essere doppio per la bust la totalità delle righe della griglia)
    ''' </summary>
    ''' <param name="boValue">Se deve essere abilitata l'intercettazione degli eventi oppure no</param>
    ''' <returns>Se l'intercettazione degli eventi è abilitata o meno</returns>
    Public Function EnableControlKeyShortcutsOutside(ByVal boValue As Boolean) As Boolean
        ' Passing Nothing makes the other overload use the form that contains the grid.
        Return EnableControlKeyShortcutsOutside(boValue, Nothing)
    End Function

    ''' <summary>
    ''' Questo metodo permette di abilitare la gestione della tastiera per la navigazione all'interno della griglia
    ''' al fine di poter specificare la riga, trasformando la digitazione dei tasti selezionati in numero e cercando
    ''' la riga associata (il valore inserito deve essere doppio per la bust la totalità delle righe della griglia)
    ''' </summary>
    ''' <param name="boValue">Se deve essere abilitata l'intercettazione degli eventi oppure no</param>
    ''' <param name="frmParent">Form che deve accogliere gli eventi della tastiera</param>
    ''' <returns>Se l'intercettazione degli eventi è abilitata o meno</returns>
    Public Function EnableControlKeyShortcutsOutside(ByVal boValue As Boolean, ByVal frmParent As Form) As Boolean
        ' If no form is given and the grid is not yet on a form, nothing changes and the current
        ' flag is returned, so enabling before the grid is placed on a form has no effect.
        ' Disabling must reach the same form that was used for enabling, or its handlers stay
        ' attached.
        If boEnableControlKeyShortcutsOutside <> boValue Then
            If frmParent Is Nothing Then
                frmParent = Me.FindForm
            End If
            If Not frmParent Is Nothing Then
                boEnableControlKeyShortcutsOutside = boValue
                ' KeyPreview lets the form receive key events before the focused child control. On
                ' disabling it is set to False, whatever it was before enabling.
                frmParent.KeyPreview = boEnableControlKeyShortcutsOutside
                If boEnableControlKeyShortcutsOutside Then
                    AddHandler frmParent.KeyDown, AddressOf Me.Control_KeyDown
                    AddHandler frmParent.KeyUp, AddressOf Me.Control_KeyUp
                Else
                    RemoveHandler frmParent.KeyDown, AddressOf Me.Control_KeyDown
                    RemoveHandler frmParent.KeyUp, AddressOf Me.Control_KeyUp
                End If
            End If
        End If
        Return boEnableControlKeyShortcutsOutside
    End Function

#End Region

#Region " Public Properties "

    ''' <summary>The value of the first cell of the row (a field's row of an assessment grid).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property CellValue(ByVal iRow As Integer) As Object
        Get
            ' Reads and writes only the first column, and an invalid row index throws.
            Return Me.Rows(iRow).Cells(0).Value
        End Get
        Set(ByVal value As Object)
            Me.Rows(iRow).Cells(0).Value = value
        End Set
    End Property

    ''' <summary>The picture the first cell of the row shows in place of its text.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property CellAlternativePicture(ByVal iRow As Integer) As Image
        Get
            ' TryCast yields Nothing for other cell types, so the getter returns Nothing and the
            ' setter ignores the value.
            Dim cell As DataGridViewGeneralCell = TryCast(Me.Rows(iRow).Cells(0), DataGridViewGeneralCell)
            Return If(cell Is Nothing, Nothing, cell.AlternativeImage)
        End Get
        Set(ByVal value As Image)
            Dim cell As DataGridViewGeneralCell = TryCast(Me.Rows(iRow).Cells(0), DataGridViewGeneralCell)
            If cell IsNot Nothing Then cell.AlternativeImage = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CellRTFEditor() As rtfEditor
        Get
            ' Non-Nothing only between showing an rtfEditor and the end of that edit.
            Return rtfCellRTFEditor
        End Get
        Protected Set(ByVal value As rtfEditor)
            rtfCellRTFEditor = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Default Public Property Resource(ByVal sKey As String) As Object
        Get
            Dim oReturn As Object = Nothing
            ' Default property, so grid("key") reads a resource. A missing key or an empty or
            ' absent dictionary gives Nothing instead of the KeyNotFoundException the dictionary
            ' indexer would throw.
            If Not dicResources Is Nothing AndAlso dicResources.Count > 0 AndAlso Not dicResources.TryGetValue(sKey, oReturn) Then
                oReturn = Nothing
            End If
            Return oReturn
        End Get
        Set(ByVal value As Object)
            ' The dictionary is created on first use with room for 10 entries; setting an existing
            ' key overwrites its value.
            If dicResources Is Nothing Then
                dicResources = New Dictionary(Of String, Object)(10)
            End If
            If Not dicResources.ContainsKey(sKey) Then
                dicResources.Add(sKey, value)
            Else
                dicResources(sKey) = value
            End If
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property ShowHelpSystem() As Boolean
        Get
            Return boHelpSystem
        End Get
        Set(ByVal boValue As Boolean)
            boHelpSystem = boValue
            ' The row header is 36 pixels wide with the help system on and 16 pixels wide with it
            ' off.
            If boHelpSystem Then
                Me.RowHeadersWidth = 36
            Else
                Me.RowHeadersWidth = 16
            End If
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property CustomToolTip() As ToolTip
        Get
            Return tipCustom
        End Get
        Set(ByVal value As ToolTip)
            ' Each assignment resets the tooltip's Tag to an empty string.
            tipCustom = value
            tipCustom.Tag = String.Empty
        End Set
    End Property

    ''' <summary>
    ''' Scans every row of the title cell's column, skipping the title cell and non-general cells,
    ''' and copies Stato to cells with the same GUID. Or is used instead of OrElse so every matching
    ''' cell is updated even after one has changed; the result is True if at least one changed.
    ''' </summary>
    Protected Overridable Function proRefreshCellStato(ByVal cellTitolo As DataGridViewGeneralCell) As Boolean
        Dim boReturn As Boolean = False
        For i As Integer = 0 To Rows.Count - 1
            Dim cell As DataGridViewCell = Me.Item(cellTitolo.ColumnIndex, i)
            If Not cell Is cellTitolo AndAlso TypeOf cell Is DataGridViewGeneralCell Then
                Dim cellGeneral As DataGridViewGeneralCell = DirectCast(cell, DataGridViewGeneralCell)
                If cellGeneral.GUID = cellTitolo.GUID Then
                    boReturn = proRefreshCellStato(cellTitolo, cellGeneral) Or boReturn
                End If
            End If
        Next
        Return boReturn
    End Function

    ''' <summary>
    ''' Copies the title's Stato only when it differs, and returns True only in that case, so
    ''' unchanged cells are not reported.
    ''' </summary>
    Protected Overridable Function proRefreshCellStato(ByVal cellTitolo As DataGridViewGeneralCell, ByVal cellValore As DataGridViewGeneralCell) As Boolean
        Dim boReturn As Boolean = False
        If cellValore.Stato <> cellTitolo.Stato Then
            cellValore.Stato = cellTitolo.Stato
            boReturn = True
        End If
        Return boReturn
    End Function

    ''' <summary>
    ''' Only a real change clears the digit buffer and repaints, so repeated KeyDown events with
    ''' Control held keep the digits already typed.
    ''' </summary>
    Protected Friend Overridable Property ControlPressed() As Boolean
        Get
            Return boControlPressed
        End Get
        Set(ByVal value As Boolean)
            If Not boControlPressed = value Then
                sControlRowIndex = String.Empty
                boControlPressed = value
                Me.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Repaints the grid whenever the typed digits change.
    ''' </summary>
    Protected Friend Overridable Property ControlRowIndex() As String
        Get
            Return sControlRowIndex
        End Get
        Set(ByVal value As String)
            If Not sControlRowIndex = value Then
                sControlRowIndex = value
                Me.Invalidate()
            End If
        End Set
    End Property

#End Region

#Region " Control_KeyDown "

    ''' <summary>
    ''' Any key with Control held marks ControlPressed. Top-row digits (D0 = 48 to D9 = 57) append
    ''' code minus 48, and numpad digits (NumPad0 = 96 to NumPad9 = 105) append code minus 96, so
    ''' Ctrl+1 then Ctrl+2 leaves "12" in the buffer. Handled is set only for digit keys.
    ''' </summary>
    <Obsolete()> Private Sub Control_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.Control Then
            ControlPressed = True
            For iKey As Keys = Keys.D0 To CType(57, Keys)
                If e.KeyCode = iKey Then
                    ControlRowIndex &= CStr(CInt(iKey) - 48)
                    e.Handled = True
                End If
            Next 'key da 0-9
            For iKey As Keys = Keys.NumPad0 To CType(105, Keys)
                If e.KeyCode = iKey Then
                    ControlRowIndex &= CStr(CInt(iKey) - 96)
                    e.Handled = True
                End If
            Next 'key da 0-9
        End If
    End Sub

#End Region

#Region " Control_KeyUp "

    ''' <summary>
    ''' Runs when a key is released while Control is not held, such as when Control itself is
    ''' released.
    ''' </summary>
    Private Sub Control_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        If Not e.KeyData.HasFlag(Keys.Control) Then
            ' At most five digits are accepted, which keeps CInt within Integer range (99999 at
            ' most); longer or empty input is discarded.
            If ControlPressed AndAlso Not String.IsNullOrEmpty(ControlRowIndex) AndAlso ControlRowIndex.Length <= 5 AndAlso IsNumeric(ControlRowIndex) Then
                Dim iRowIndex As Integer = CInt(ControlRowIndex)
                ' Zero targets row 0, and any other number n targets row 2n-1: "3" goes to row 5
                ' and "12" goes to row 23, the odd row of the nth pair.
                If iRowIndex = 0 Then
                    iRowIndex = 0
                Else
                    iRowIndex = (iRowIndex * 2) - 1
                End If
                ' The jump happens only to an existing visible row, keeping the current column and
                ' giving the grid focus; otherwise the key is left unhandled.
                If iRowIndex >= 0 AndAlso iRowIndex < Me.RowCount AndAlso Me.Rows(iRowIndex).Visible Then
                    Me.FirstDisplayedScrollingRowIndex = iRowIndex
                    Me.CurrentCell = Me.Rows(iRowIndex).Cells(Me.CurrentCell.ColumnIndex)
                    If Not Me.Focused Then
                        Me.Focus()
                    End If
                    e.Handled = True
                End If
            End If

            ' Reset in every case, which also empties the digit buffer for the next sequence.
            ControlPressed = False
        End If
    End Sub

#End Region

#Region " NEW CODE "

    Public Sub New()
        ' Chiamata necessaria per la Progettazione Windows Forms.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
    End Sub

#End Region

End Class

End Namespace
