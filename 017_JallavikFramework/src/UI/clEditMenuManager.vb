' Keeps an Edit menu and an optional edit toolbar in step with whichever control has keyboard
' focus, and sends their clicks to that control. The constructor hooks Application.Idle.
' ConnectMenus either adopts existing drop-down items by their numeric Tag or builds a standard
' set, and ConnectButtons adopts tagged toolbar items the same way. On idle, at most about ten
' times a second, the toolbar is refreshed, and each time the Edit menu opens the menu items are
' refreshed; both use the flag set built by GetEditState. Clicks turn the item's Tag into an
' enMenuIndex command and send it to a text box, an editable combo box or an ISupportsEdit target,
' chosen by the same tests GetEditState uses.
Imports Jallavik.Framework.Core

Namespace Jallavik.Framework.UI
Public Class clEditMenuManager
    Implements IDisposable

    ''' <summary>
    ''' Idle is hooked at once, so refreshing starts before anything is connected; until then
    ''' ManageToolbar changes nothing, because every button field is checked for Nothing.
    ''' Application.Idle is a static event, so this instance stays referenced until Dispose removes
    ''' the handler.
    ''' </summary>
    Public Sub New()
        AddHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
    End Sub

#Region " Private Attributes "

    ''' <summary>
    ''' Once this is set, ConnectMenus has run, and any later call returns at once, even if it
    ''' passes a different menu.
    ''' </summary>
    Private m_miEdit As ToolStripMenuItem

    ''' <summary>
    ''' These are filled either by priAssignMenus from Tags or by CreateMenus; on the adopt path any
    ''' of them can stay Nothing, and every use checks for that.
    ''' </summary>
    Private m_miUndo As ToolStripMenuItem
    Private m_miRedo As ToolStripMenuItem
    Private m_miCut As ToolStripMenuItem
    Private m_miCopy As ToolStripMenuItem
    Private m_miPaste As ToolStripMenuItem
    Private m_miDelete As ToolStripMenuItem
    Private m_miDividerRedoCut As ToolStripSeparator
    Private m_miDividerPasteDelete As ToolStripSeparator
    Private m_miSelectAll As ToolStripMenuItem
    Private m_miDividerPropertiesSelectAll As ToolStripSeparator
    Private m_miProperties As ToolStripMenuItem

    ''' <summary>
    ''' Toolbar counterparts of the menu fields, filled only by priAssignButtons; they stay Nothing
    ''' when no bar, or a bar without matching Tags, is connected.
    ''' </summary>
    Private tbrUndo As ToolStripButton
    Private tbrRedo As ToolStripButton
    Private tbrCut As ToolStripButton
    Private tbrCopy As ToolStripButton
    Private tbrPaste As ToolStripButton
    Private tbrDelete As ToolStripButton
    Private sepDividerRedoCut As ToolStripSeparator
    Private sepDividerPasteDelete As ToolStripSeparator
    Private tbrSelectAll As ToolStripButton
    Private sepDividerPropertiesSelectAll As ToolStripSeparator
    Private tbrProperties As ToolStripButton

    ''' <summary>
    ''' DateTime ticks of the last toolbar refresh; starting at 0 makes the first idle event
    ''' refresh.
    ''' </summary>
    Private lngLastToolbarUpdate As Long = 0

    ''' <summary>
    ''' Set by Dispose(Boolean) so the Idle handler is removed only once.
    ''' </summary>
    Private disposedValue As Boolean

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' A menu that already has items keeps them, and each is matched to a command by its Tag; an
    ''' empty menu gets the eleven standard items. After that, Edit_Popup is attached to
    ''' DropDownOpening and Menu_Click to each command item that was found.
    ''' </summary>
    Public Sub ConnectMenus(ByRef miEdit As ToolStripMenuItem)
        If Not m_miEdit Is Nothing Then Return

        ' Items without a numeric Tag are left untouched, so a designed menu can mix its own
        ' entries with managed ones.
        If miEdit.DropDownItems.Count > 0 Then
            priAssignMenus(miEdit)
            m_miEdit = miEdit
        Else
            Me.CreateMenus()
            m_miEdit = miEdit
            ' The AddRange order follows the enMenuIndex numbering, which puts Delete before
            ' Select All and the third divider before Properties.
            m_miEdit.DropDownItems.AddRange(New ToolStripItem() {m_miUndo, m_miRedo, m_miDividerRedoCut, m_miCut, m_miCopy, m_miPaste, _
                     m_miDividerPasteDelete, m_miDelete, m_miSelectAll, m_miDividerPropertiesSelectAll, m_miProperties})
        End If

        If Not m_miEdit Is Nothing Then
            AddHandler m_miEdit.DropDownOpening, AddressOf Edit_Popup
        End If

        ' On the adopt path a missing index just means that command gets no handler; the item
        ' simply does not exist.
        If Not m_miUndo Is Nothing Then
            AddHandler m_miUndo.Click, AddressOf Menu_Click
        End If

        If Not m_miRedo Is Nothing Then
            AddHandler m_miRedo.Click, AddressOf Menu_Click
        End If

        If Not m_miCut Is Nothing Then
            AddHandler m_miCut.Click, AddressOf Menu_Click
        End If

        If Not m_miCopy Is Nothing Then
            AddHandler m_miCopy.Click, AddressOf Menu_Click
        End If

        If Not m_miPaste Is Nothing Then
            AddHandler m_miPaste.Click, AddressOf Menu_Click
        End If

        If Not m_miDelete Is Nothing Then
            AddHandler m_miDelete.Click, AddressOf Menu_Click
        End If

        If Not m_miSelectAll Is Nothing Then
            AddHandler m_miSelectAll.Click, AddressOf Menu_Click
        End If

        If Not m_miProperties Is Nothing Then
            AddHandler m_miProperties.Click, AddressOf Menu_Click
        End If
    End Sub

    ''' <summary>
    ''' Buttons are matched by Tag just like menu items. Each call attaches Button_Click again to
    ''' every button already held, so a repeat call makes one click run its command once per
    ''' attachment. A Nothing or empty bar assigns nothing new.
    ''' </summary>
    Public Sub ConnectButtons(ByRef bar As ToolStrip)
        If Not bar Is Nothing AndAlso bar.Items.Count > 0 Then
            priAssignButtons(bar)
        End If
        If Not tbrUndo Is Nothing Then
            AddHandler tbrUndo.Click, AddressOf Button_Click
        End If
        If Not tbrRedo Is Nothing Then
            AddHandler tbrRedo.Click, AddressOf Button_Click
        End If
        If Not tbrCut Is Nothing Then
            AddHandler tbrCut.Click, AddressOf Button_Click
        End If
        If Not tbrCopy Is Nothing Then
            AddHandler tbrCopy.Click, AddressOf Button_Click
        End If
        If Not tbrPaste Is Nothing Then
            AddHandler tbrPaste.Click, AddressOf Button_Click
        End If
        If Not tbrDelete Is Nothing Then
            AddHandler tbrDelete.Click, AddressOf Button_Click
        End If
        If Not tbrSelectAll Is Nothing Then
            AddHandler tbrSelectAll.Click, AddressOf Button_Click
        End If
        If Not tbrProperties Is Nothing Then
            AddHandler tbrProperties.Click, AddressOf Button_Click
        End If
    End Sub

#End Region

#Region " Private Methods (Constructor) "

    ''' <summary>
    ''' Command codes stored in the Tag of menu items and toolbar buttons; a menu item and a button
    ''' with the same Tag give the same command. The dividers have codes too, so the assign methods
    ''' can find the separators.
    ''' </summary>
    Private Enum enMenuIndex
        Undo = 0
        Redo = 1
        Divider1 = 2
        Cut = 3
        Copy = 4
        Paste = 5
        Divider2 = 6
        Delete = 7
        SelectAll = 8
        Divider3 = 9
        Properties = 10
    End Enum

    ''' <summary>
    ''' An integer Tag such as 4 is cast to enMenuIndex.Copy. A numeric Tag outside 0 to 10 matches
    ''' no Case and is ignored. An item's type must fit its code (a separator for a divider code, a
    ''' menu item otherwise), or CType throws. If two items share a code, the later one replaces the
    ''' earlier, and only that one gets a handler.
    ''' </summary>
    Private Sub priAssignMenus(ByRef miEdit As ToolStripMenuItem)
        If Not miEdit Is Nothing Then
            Dim miItem As ToolStripItem
            For Each miItem In miEdit.DropDownItems
                If IsNumeric(miItem.Tag) Then
                    Select Case CType(miItem.Tag, enMenuIndex)
                        Case enMenuIndex.Copy : m_miCopy = CType(miItem, ToolStripMenuItem)
                        Case enMenuIndex.Cut : m_miCut = CType(miItem, ToolStripMenuItem)
                        Case enMenuIndex.Delete : m_miDelete = CType(miItem, ToolStripMenuItem)
                        Case enMenuIndex.Divider1 : m_miDividerRedoCut = CType(miItem, ToolStripSeparator)
                        Case enMenuIndex.Divider2 : m_miDividerPasteDelete = CType(miItem, ToolStripSeparator)
                        Case enMenuIndex.Divider3 : m_miDividerPropertiesSelectAll = CType(miItem, ToolStripSeparator)
                        Case enMenuIndex.Paste : m_miPaste = CType(miItem, ToolStripMenuItem)
                        Case enMenuIndex.Properties : m_miProperties = CType(miItem, ToolStripMenuItem)
                        Case enMenuIndex.Redo : m_miRedo = CType(miItem, ToolStripMenuItem)
                        Case enMenuIndex.SelectAll : m_miSelectAll = CType(miItem, ToolStripMenuItem)
                        Case enMenuIndex.Undo : m_miUndo = CType(miItem, ToolStripMenuItem)
                    End Select
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same matching rules as priAssignMenus, except that command items must be ToolStripButton
    ''' instances.
    ''' </summary>
    Private Sub priAssignButtons(ByRef bar As ToolStrip)
        If Not bar Is Nothing Then
            Dim miItem As ToolStripItem
            For Each miItem In bar.Items
                If IsNumeric(miItem.Tag) Then
                    Select Case CType(miItem.Tag, enMenuIndex)
                        Case enMenuIndex.Copy : tbrCopy = CType(miItem, ToolStripButton)
                        Case enMenuIndex.Cut : tbrCut = CType(miItem, ToolStripButton)
                        Case enMenuIndex.Delete : tbrDelete = CType(miItem, ToolStripButton)
                        Case enMenuIndex.Divider1 : sepDividerRedoCut = CType(miItem, ToolStripSeparator)
                        Case enMenuIndex.Divider2 : sepDividerPasteDelete = CType(miItem, ToolStripSeparator)
                        Case enMenuIndex.Divider3 : sepDividerPropertiesSelectAll = CType(miItem, ToolStripSeparator)
                        Case enMenuIndex.Paste : tbrPaste = CType(miItem, ToolStripButton)
                        Case enMenuIndex.Properties : tbrProperties = CType(miItem, ToolStripButton)
                        Case enMenuIndex.Redo : tbrRedo = CType(miItem, ToolStripButton)
                        Case enMenuIndex.SelectAll : tbrSelectAll = CType(miItem, ToolStripButton)
                        Case enMenuIndex.Undo : tbrUndo = CType(miItem, ToolStripButton)
                    End Select
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The Tags are stored as Integer through CInt, so IsNumeric accepts them and the click
    ''' handlers can cast them back to enMenuIndex.
    ''' </summary>
    Private Sub CreateMenus()

        m_miUndo = New ToolStripMenuItem
        m_miRedo = New ToolStripMenuItem
        m_miCut = New ToolStripMenuItem
        m_miCopy = New ToolStripMenuItem
        m_miPaste = New ToolStripMenuItem
        m_miDelete = New ToolStripMenuItem
        m_miDividerRedoCut = New ToolStripSeparator
        m_miDividerPasteDelete = New ToolStripSeparator
        m_miSelectAll = New ToolStripMenuItem
        m_miDividerPropertiesSelectAll = New ToolStripSeparator
        m_miProperties = New ToolStripMenuItem

        m_miUndo.Tag = CInt(enMenuIndex.Undo)
        m_miUndo.Text = "&Undo"
        m_miUndo.ShortcutKeys = Keys.Control Or Keys.Z

        m_miRedo.Tag = CInt(enMenuIndex.Redo)
        m_miRedo.Text = "&Redo"
        m_miRedo.ShortcutKeys = Keys.Control Or Keys.Y

        m_miDividerRedoCut.Tag = CInt(enMenuIndex.Divider1)

        m_miCut.Tag = CInt(enMenuIndex.Cut)
        m_miCut.Text = "Cu&t"
        m_miCut.ShortcutKeys = Keys.Control Or Keys.X

        m_miCopy.Tag = CInt(enMenuIndex.Copy)
        m_miCopy.Text = "&Copy"
        m_miCopy.ShortcutKeys = Keys.Control Or Keys.C

        m_miPaste.Tag = CInt(enMenuIndex.Paste)
        m_miPaste.Text = "&Paste"
        m_miPaste.ShortcutKeys = Keys.Control Or Keys.V

        m_miDividerPasteDelete.Tag = CInt(enMenuIndex.Divider2)

        m_miDelete.Tag = CInt(enMenuIndex.Delete)
        m_miDelete.Text = "&Delete"
        m_miDelete.ShortcutKeys = Keys.Delete

        m_miSelectAll.Tag = CInt(enMenuIndex.SelectAll)
        m_miSelectAll.Text = "Select A&ll"
        m_miSelectAll.ShortcutKeys = Keys.Control Or Keys.A

        m_miDividerPropertiesSelectAll.Tag = CInt(enMenuIndex.Divider3)

        m_miProperties.Tag = CInt(enMenuIndex.Properties)
        m_miProperties.Text = "Pr&operties"
        m_miProperties.ShortcutKeys = Keys.F4
    End Sub

#End Region

#Region " Private Attributes (Events) "

    ''' <summary>
    ''' One bit for each item property, so a full state fits in one value: bits are set with Or and
    ''' tested with And plus CBool. For example, an editable RichTextBox with a selection that can
    ''' undo gives &amp;H1 + &amp;H2 + &amp;H4 + &amp;H10 + &amp;H20 + &amp;H80 + &amp;H100 =
    ''' &amp;H1B7, plus &amp;H40 when Paste is available.
    ''' </summary>
    <Flags()> _
    Private Enum enEditMenuState
        None = &H0
        UndoVisible = &H1
        RedoVisible = &H2
        UndoEnabled = &H4
        RedoEnabled = &H8
        CutEnabled = &H10
        CopyEnabled = &H20
        PasteEnabled = &H40
        SelectAllEnabled = &H80
        DeleteEnabled = &H100
        RenameEnabled = &H200
        PropertiesEnabled = &H400
    End Enum


#End Region

#Region " Private Methods (Events) "

    ''' <summary>
    ''' Only Undo and Redo get both visibility and enablement; the other buttons only get
    ''' enablement. The Redo/Cut separator is shown only when Undo or Redo is visible, so it never
    ''' shows with nothing before it. The other separators are never changed.
    ''' </summary>
    Private Sub ManageToolbar()
        Dim state As enEditMenuState = GetEditState()
        Dim fEnable As Boolean = False

        If Not tbrUndo Is Nothing Then
            tbrUndo.Visible = CBool(state And enEditMenuState.UndoVisible)
            tbrUndo.Enabled = CBool(state And enEditMenuState.UndoEnabled)
            If Not fEnable Then fEnable = tbrUndo.Visible
        End If

        If Not tbrRedo Is Nothing Then
            tbrRedo.Visible = CBool(state And enEditMenuState.RedoVisible)
            tbrRedo.Enabled = CBool(state And enEditMenuState.RedoEnabled)
            If Not fEnable Then fEnable = tbrRedo.Visible
        End If

        If Not sepDividerRedoCut Is Nothing Then
            sepDividerRedoCut.Visible = fEnable
        End If

        fEnable = False

        If Not tbrCut Is Nothing Then
            tbrCut.Enabled = CBool(state And enEditMenuState.CutEnabled)
        End If

        If Not tbrCopy Is Nothing Then
            tbrCopy.Enabled = CBool(state And enEditMenuState.CopyEnabled)
        End If

        If Not tbrPaste Is Nothing Then
            tbrPaste.Enabled = CBool(state And enEditMenuState.PasteEnabled)
        End If

        If Not tbrDelete Is Nothing Then
            tbrDelete.Enabled = CBool(state And enEditMenuState.DeleteEnabled)
        End If

        If Not tbrSelectAll Is Nothing Then
            tbrSelectAll.Enabled = CBool(state And enEditMenuState.SelectAllEnabled)
        End If

        If Not tbrProperties Is Nothing Then
            tbrProperties.Enabled = CBool(state And enEditMenuState.PropertiesEnabled)
        End If
    End Sub

    ''' <summary>
    ''' GetFocus returns the native focused window, which GetFrameworkControl maps to a Control. The
    ''' tests run in order: TextBoxBase first, then a combo box with DropDown style (DropDownList
    ''' has no text entry), then a search up the parents for ISupportsEdit. If nothing matches, the
    ''' result is None, which hides Undo and Redo and disables everything.
    ''' </summary>
    Private Function GetEditState() As enEditMenuState
        Dim hFocus As IntPtr = clWin32API.GetFocus()
        Dim ctlFocus As Control = clWin32API.GetFrameworkControl(hFocus)
        Dim state As enEditMenuState = enEditMenuState.None

        If TypeOf ctlFocus Is TextBoxBase Then 'standard text box
            state = GetTextBoxEditState(CType(ctlFocus, TextBoxBase))
        ElseIf TypeOf (ctlFocus) Is ComboBox AndAlso CType(ctlFocus, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then 'editable combobox
            state = GetComboBoxEditState(hFocus, CType(ctlFocus, ComboBox))
        Else 'check the interface
            Dim editSupported As ISupportsEdit = GetISupportsEditControl(ctlFocus)
            If Not editSupported Is Nothing Then
                state = GetISupportsEditState(editSupported)
            End If
        End If

        Return state
    End Function

    ''' <summary>
    ''' Undo is always visible for a text box. Redo is visible only for a RichTextBox, because
    ''' TextBoxBase has no redo. An ISupportsEdit object in the Tag replaces all the built-in rules
    ''' below.
    ''' </summary>
    Private Function GetTextBoxEditState(ByVal textbox As TextBoxBase) As enEditMenuState
        Dim state As enEditMenuState = enEditMenuState.UndoVisible

        If Not textbox.Tag Is Nothing AndAlso TypeOf (textbox.Tag) Is ISupportsEdit Then
            state = GetISupportsEditState(CType(textbox.Tag, ISupportsEdit))
        Else
            ' Editable means enabled and not ReadOnly. Copy needs only a selection, so text in a
            ' read-only box can still be copied, but Cut, Delete and Paste also need the box to be
            ' editable.
            Dim fEditable As Boolean = Not (textbox.ReadOnly OrElse Not textbox.Enabled)
            Dim fSelection As Boolean = textbox.SelectionLength > 0
            Dim fHasText As Boolean = clWin32API.GetTextLength(textbox.Handle) > 0
            Dim fRichText As Boolean = TypeOf textbox Is RichTextBox

            If fRichText Then
                state = state Or enEditMenuState.RedoVisible
                If CType(textbox, RichTextBox).CanRedo Then
                    state = state Or enEditMenuState.RedoEnabled
                End If
            End If

            If textbox.CanUndo Then
                state = state Or enEditMenuState.UndoEnabled
            End If

            If textbox.CanSelect Then
                state = state Or enEditMenuState.SelectAllEnabled
            End If

            If fSelection Then
                state = state Or enEditMenuState.CopyEnabled
            End If

            If fEditable Then
                If fSelection Then
                    state = state Or enEditMenuState.CutEnabled
                    state = state Or enEditMenuState.DeleteEnabled
                End If

                If fRichText Then
                    ' A rich text box asks the native control whether it can paste any clipboard
                    ' format, since it accepts more than plain text; other text boxes check for
                    ' plain text only.
                    If clWin32API.CanPasteAnyFormat(textbox.Handle) Then
                        state = state Or enEditMenuState.PasteEnabled
                    End If
                Else
                    ' Reading the clipboard can throw while another process holds it; the
                    ' exception is caught, so Paste just stays disabled for this refresh.
                    Try
                        If Clipboard.GetDataObject().GetDataPresent(DataFormats.Text) Then
                            state = state Or enEditMenuState.PasteEnabled
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If

        Return state
    End Function

    ''' <summary>
    ''' Undo is always visible, but only the native CanUndo of the focused edit window decides
    ''' whether it is enabled. Redo and Properties are never offered. Cut, Delete and Paste need
    ''' only Enabled, because a combo box has no ReadOnly. Unlike text boxes, Select All also needs
    ''' some text.
    ''' </summary>
    Private Function GetComboBoxEditState(ByVal hEdit As IntPtr, ByVal combobox As ComboBox) As enEditMenuState
        Dim fEnabled As Boolean = combobox.Enabled
        Dim fCanPaste As Boolean = False
        Dim fSelection As Boolean = combobox.SelectionLength > 0
        Dim fHasText As Boolean = combobox.Text.Length > 0
        Dim state As enEditMenuState

        ' The clipboard is read first; if the read fails, fCanPaste stays False.
        Try
            fCanPaste = Clipboard.GetDataObject().GetDataPresent(DataFormats.Text)
        Catch ex As Exception
        End Try

        state = enEditMenuState.UndoVisible

        If clWin32API.CanUndo(clWin32API.GetFocus()) Then
            state = state Or enEditMenuState.UndoEnabled
        End If

        If fEnabled Then
            If fSelection Then
                state = state Or enEditMenuState.CutEnabled
                state = state Or enEditMenuState.DeleteEnabled
            End If
            If fCanPaste Then
                state = state Or enEditMenuState.PasteEnabled
            End If
        End If

        If fSelection Then
            state = state Or enEditMenuState.CopyEnabled
        End If

        If fHasText Then
            state = state Or enEditMenuState.SelectAllEnabled
        End If

        Return state
    End Function

    ''' <summary>
    ''' The control decides everything itself, including whether Undo and Redo are visible at all;
    ''' each of its properties sets exactly one flag.
    ''' </summary>
    Private Function GetISupportsEditState(ByVal control As ISupportsEdit) As enEditMenuState
        Dim state As enEditMenuState = enEditMenuState.None

        If control.UndoVisible Then state = state Or enEditMenuState.UndoVisible
        If control.CanUndo Then state = state Or enEditMenuState.UndoEnabled
        If control.RedoVisible Then state = state Or enEditMenuState.RedoVisible
        If control.CanRedo Then state = state Or enEditMenuState.RedoEnabled
        If control.CanCut Then state = state Or enEditMenuState.CutEnabled
        If control.CanCopy Then state = state Or enEditMenuState.CopyEnabled
        If control.CanPaste Then state = state Or enEditMenuState.PasteEnabled
        If control.CanSelectAll Then state = state Or enEditMenuState.SelectAllEnabled
        If control.CanDelete Then state = state Or enEditMenuState.DeleteEnabled
        If control.CanShowProperties Then state = state Or enEditMenuState.PropertiesEnabled

        Return state
    End Function

    ''' <summary>
    ''' Walks up the Parent chain from the focused control, so a container that implements
    ''' ISupportsEdit handles commands for whatever child has focus. The result is Nothing when the
    ''' chain ends or when nothing had focus, since TypeOf Nothing is False and the Nothing test
    ''' then ends the loop.
    ''' </summary>
    Private Function GetISupportsEditControl(ByVal ctlFocus As Control) As ISupportsEdit
        Do While Not TypeOf ctlFocus Is ISupportsEdit AndAlso Not ctlFocus Is Nothing
            ctlFocus = ctlFocus.Parent
        Loop
        Return CType(ctlFocus, ISupportsEdit)
    End Function

    ''' <summary>
    ''' Redo works only on a RichTextBox. The divider and Properties codes deliberately do nothing,
    ''' because a plain text box has no property sheet.
    ''' </summary>
    Private Sub DoTextBoxCommand(ByVal textbox As TextBoxBase, ByVal menuIndex As enMenuIndex)
        Select Case menuIndex
            Case enMenuIndex.Undo
                textbox.Undo()

            Case enMenuIndex.Redo
                If TypeOf textbox Is RichTextBox Then
                    CType(textbox, RichTextBox).Redo()
                End If

            Case enMenuIndex.Cut
                textbox.Cut()

            Case enMenuIndex.Copy
                textbox.Copy()

            Case enMenuIndex.Paste
                textbox.Paste()

            Case enMenuIndex.Delete
                ' Delete replaces the selection with an empty string. With no selection the
                ' character after the caret (or a whole line break) is removed.
                If textbox.SelectionLength = 0 AndAlso textbox.SelectionStart < textbox.TextLength Then
                    ' For "ab" & vbCrLf & "cd" with the caret at 2, the next two characters are
                    ' vbCrLf, so both are removed together; with the caret at 1 only "b" is
                    ' removed. With the caret at the end nothing is selected, so setting
                    ' SelectedText changes nothing.
                    textbox.SelectionLength = If(String.CompareOrdinal(textbox.Text, textbox.SelectionStart, vbCrLf, 0, 2) = 0, 2, 1)
                End If
                textbox.SelectedText = String.Empty

            Case enMenuIndex.SelectAll
                textbox.SelectAll()

            Case enMenuIndex.Divider3
                'do nothing

            Case enMenuIndex.Properties
                'do nothing

        End Select
    End Sub

    ''' <summary>
    ''' Undo, Cut, Copy and Paste go as native messages to the focused edit window passed in as
    ''' hEdit; Redo and Properties are ignored. Delete always takes a single character, with no
    ''' line-break check, unlike DoTextBoxCommand.
    ''' </summary>
    Private Sub DoComboBoxCommand(ByVal hEdit As IntPtr, ByVal combobox As ComboBox, ByVal menuIndex As enMenuIndex)
        Select Case menuIndex
            Case enMenuIndex.Undo
                clWin32API.Undo(hEdit)

            Case enMenuIndex.Cut
                clWin32API.Cut(hEdit)

            Case enMenuIndex.Copy
                clWin32API.Copy(hEdit)

            Case enMenuIndex.Paste
                clWin32API.Paste(hEdit)

            Case enMenuIndex.SelectAll
                combobox.SelectAll()

            Case enMenuIndex.Delete
                If combobox.SelectionLength = 0 AndAlso combobox.SelectionStart < combobox.Text.Length Then
                    combobox.SelectionLength = 1
                End If
                combobox.SelectedText = String.Empty

        End Select
    End Sub

    ''' <summary>
    ''' Every command except the dividers is passed on to the control, which decides for itself what
    ''' each one means.
    ''' </summary>
    Private Sub DoISupportsEditCommand(ByVal control As ISupportsEdit, ByVal menuIndex As enMenuIndex)
        Select Case menuIndex
            Case enMenuIndex.Undo
                control.Undo()

            Case enMenuIndex.Redo
                control.Redo()

            Case enMenuIndex.Cut
                control.Cut()

            Case enMenuIndex.Copy
                control.Copy()

            Case enMenuIndex.Paste
                control.Paste()

            Case enMenuIndex.SelectAll
                control.SelectAll()

            Case enMenuIndex.Delete
                control.Delete()

            Case enMenuIndex.Properties
                control.ShowProperties()

        End Select
    End Sub

    ''' <summary>
    ''' A tick is 100 ns, so 1,000,000 ticks is 0.1 second, and the toolbar is refreshed at most
    ''' about ten times a second however often the app goes idle. The test for a tick below the
    ''' stored value catches the clock being set back; without it, refreshing would stop until the
    ''' clock caught up again.
    ''' </summary>
    Private Sub Application_Idle(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lngTick As Long = DateTime.Now.Ticks

        If lngTick > lngLastToolbarUpdate + 1000000 OrElse lngTick < lngLastToolbarUpdate Then
            lngLastToolbarUpdate = lngTick
            Me.ManageToolbar()
        End If
    End Sub

    ''' <summary>
    ''' Runs as the drop-down opens, so the items show the state of the focused control at that
    ''' moment. It uses the same rules as ManageToolbar, including showing the first divider only
    ''' when Undo or Redo is visible.
    ''' </summary>
    Private Sub Edit_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim state As enEditMenuState = GetEditState()
        Dim fEnabled As Boolean = False

        If Not m_miUndo Is Nothing Then
            m_miUndo.Visible = CBool(state And enEditMenuState.UndoVisible)
            m_miUndo.Enabled = CBool(state And enEditMenuState.UndoEnabled)
            If Not fEnabled Then fEnabled = m_miUndo.Visible
        End If

        If Not m_miRedo Is Nothing Then
            m_miRedo.Visible = CBool(state And enEditMenuState.RedoVisible)
            m_miRedo.Enabled = CBool(state And enEditMenuState.RedoEnabled)
            If Not fEnabled Then fEnabled = m_miRedo.Visible
        End If

        If Not m_miDividerRedoCut Is Nothing Then
            m_miDividerRedoCut.Visible = fEnabled
        End If

        fEnabled = False

        If Not m_miCut Is Nothing Then
            m_miCut.Enabled = CBool(state And enEditMenuState.CutEnabled)
        End If

        If Not m_miCopy Is Nothing Then
            m_miCopy.Enabled = CBool(state And enEditMenuState.CopyEnabled)
        End If

        If Not m_miPaste Is Nothing Then
            m_miPaste.Enabled = CBool(state And enEditMenuState.PasteEnabled)
        End If

        If Not m_miDelete Is Nothing Then
            m_miDelete.Enabled = CBool(state And enEditMenuState.DeleteEnabled)
        End If

        If Not m_miSelectAll Is Nothing Then
            m_miSelectAll.Enabled = CBool(state And enEditMenuState.SelectAllEnabled)
        End If

        If Not m_miProperties Is Nothing Then
            m_miProperties.Enabled = CBool(state And enEditMenuState.PropertiesEnabled)
        End If
    End Sub

    ''' <summary>
    ''' Menu_Click is attached only to menu items, so the TryCast result and its Tag are used
    ''' directly. The target is found with the same tests as GetEditState, so a command reaches the
    ''' control whose state enabled the item, including an ISupportsEdit object held in a text box's
    ''' Tag.
    ''' </summary>
    Private Sub Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim menuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        Dim hFocus As IntPtr = clWin32API.GetFocus()
        Dim ctlFocus As Control = clWin32API.GetFrameworkControl(hFocus)
        Dim menuIndex As enMenuIndex = CType(menuItem.Tag, enMenuIndex)

        If TypeOf ctlFocus Is TextBoxBase Then 'standard text box
            If Not ctlFocus.Tag Is Nothing AndAlso TypeOf (ctlFocus.Tag) Is ISupportsEdit Then
                Me.DoISupportsEditCommand(CType(ctlFocus.Tag, ISupportsEdit), menuIndex)
            Else
                Me.DoTextBoxCommand(CType(ctlFocus, TextBoxBase), menuIndex)
            End If
        ElseIf TypeOf (ctlFocus) Is ComboBox AndAlso CType(ctlFocus, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then 'editable combobox
            Me.DoComboBoxCommand(hFocus, CType(ctlFocus, ComboBox), menuIndex)
        Else 'check the interface
            Dim editSupported As ISupportsEdit = GetISupportsEditControl(ctlFocus)
            If Not editSupported Is Nothing Then
                Me.DoISupportsEditCommand(editSupported, menuIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toolbar version of Menu_Click, with the same target choice and the same command codes read
    ''' from the button's Tag.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim btn As ToolStripButton = TryCast(sender, ToolStripButton)
        Dim hFocus As IntPtr = clWin32API.GetFocus()
        Dim ctlFocus As Control = clWin32API.GetFrameworkControl(hFocus)
        Dim menuIndex As enMenuIndex = CType(btn.Tag, enMenuIndex)

        If TypeOf ctlFocus Is TextBoxBase Then 'check if we gotta handle it ourselves
            If Not ctlFocus.Tag Is Nothing AndAlso TypeOf (ctlFocus.Tag) Is ISupportsEdit Then
                Me.DoISupportsEditCommand(CType(ctlFocus.Tag, ISupportsEdit), menuIndex)
            Else
                Me.DoTextBoxCommand(CType(ctlFocus, TextBoxBase), menuIndex)
            End If
        ElseIf TypeOf (ctlFocus) Is ComboBox AndAlso CType(ctlFocus, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then
            Me.DoComboBoxCommand(hFocus, CType(ctlFocus, ComboBox), menuIndex)
        Else
            Dim editSupported As ISupportsEdit = GetISupportsEditControl(ctlFocus)
            If Not editSupported Is Nothing Then
                Me.DoISupportsEditCommand(editSupported, menuIndex)
            End If
        End If

    End Sub


#End Region

#Region " IDisposable Support "
    ''' <summary>
    ''' Only the static Idle handler is removed. The menu and button handlers remain on the items,
    ''' so clicks still reach this instance after Dispose.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
            End If

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
End Namespace
