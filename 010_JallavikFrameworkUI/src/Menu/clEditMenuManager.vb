' Keeps a standard Edit menu (Undo, Redo, Cut, Copy, Paste, Delete, Select All, Properties) and an
' optional matching toolbar in step with whichever control has keyboard focus. ConnectMenus and
' ConnectButtons either adopt items already present, recognised by a numeric Tag holding an
' enMenuIndex value, or build new ones. Both then attach the shared Item_Click, Item_MouseEnter
' and Item_MouseLeave handlers. Each command's state comes from priGetEditState, which the menu
' recomputes on DropDownOpening and the toolbar recomputes from Application.Idle at most every
' tenth of a second. A click runs the command against the focused control along the same
' TextBoxBase, editable ComboBox or ISupportsEdit path that the state check uses.
Imports System.Windows.Forms
Imports Jallavik.Framework.UI.Icons
Imports System.Runtime.InteropServices
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log

Namespace Menu

  ''' <summary>
  ''' The Application.Idle subscription made in New holds this instance until Dispose is called, so
  ''' every instance should be disposed when its form goes away.
  ''' </summary>
  Public Class clEditMenuManager
    Implements IDisposable

    ''' <summary>
    ''' Holds the Date.Now.Ticks value of the last toolbar refresh. Application_Idle compares
    ''' against it, and it starts at 0 so the first idle event always refreshes.
    ''' </summary>
    Private lngLastToolbarUpdate As Long
    ''' <summary>
    ''' Set once ConnectMenus has wired a menu. While it is non-Nothing, later ConnectMenus calls do
    ''' nothing, so only one Edit menu is ever managed per instance.
    ''' </summary>
    Private mnuCurrentEditMenu As ToolStripMenuItem

    'Menu strip menus.
    Private mnuEditUndo As ToolStripMenuItem
    Private mnuEditRedo As ToolStripMenuItem
    Private mnuEditCut As ToolStripMenuItem
    Private mnuEditCopy As ToolStripMenuItem
    Private mnuEditPaste As ToolStripMenuItem
    Private mnuEditDelete As ToolStripMenuItem
    ''' <summary>
    ''' These separators are only shown or hidden indirectly. Edit_Popup toggles only
    ''' sepEditRedoCut, and it is never given handlers.
    ''' </summary>
    Private sepEditRedoCut As ToolStripSeparator
    Private sepEditPasteDelete As ToolStripSeparator
    Private mnuEditSelectAll As ToolStripMenuItem
    Private sepEditPropertiesSelectAll As ToolStripSeparator
    Private mnuEditProperties As ToolStripMenuItem

    'Toolbar buttons.
    Private tbrUndo As ToolStripButton
    Private tbrRedo As ToolStripButton
    Private tbrCut As ToolStripButton
    Private tbrCopy As ToolStripButton
    Private tbrPaste As ToolStripButton
    Private tbrDelete As ToolStripButton
    ''' <summary>
    ''' Only sepRedoCut has its visibility managed, by priManageToolbar. tbrSelectAll is filled only
    ''' when priAssignButtons finds a tagged button on an existing toolbar, because priCreateButtons
    ''' does not build one.
    ''' </summary>
    Private sepRedoCut As ToolStripSeparator
    Private sepPasteDelete As ToolStripSeparator
    Private tbrSelectAll As ToolStripButton
    Private sepPropertiesSelectAll As ToolStripSeparator
    Private tbrProperties As ToolStripButton

    ''' <summary>
    ''' Chooses the image set by icon size. Anything other than Size16x16 or Size24x24 falls through
    ''' to the 32x32 images, so an unexpected size still yields a picture.
    ''' </summary>
    Public Shared ReadOnly Property EditPictureSize(ByVal iSize As enIconSize, ByVal iMenuIndex As enMenuIndex) As Image
      Get
        If iSize = enIconSize.Size16x16 Then
          Return EditPictureSize16(iMenuIndex)
        ElseIf iSize = enIconSize.Size24x24 Then
          Return EditPictureSize24(iMenuIndex)
        Else
          Return EditPictureSize32(iMenuIndex)
        End If
      End Get
    End Property

    ''' <summary>
    ''' SelectAll, the divider indexes and any unlisted value all return Nothing, so a menu item
    ''' built for them shows no image.
    ''' </summary>
    Public Shared ReadOnly Property EditPictureSize16(ByVal iMenuIndex As enMenuIndex) As Image
      Get
        Select Case iMenuIndex
          Case enMenuIndex.Undo
            Return My.Resources.tbrUndos16
          Case enMenuIndex.Redo
            Return My.Resources.tbrRedos16
          Case enMenuIndex.Cut
            Return My.Resources.tbrCuts16
          Case enMenuIndex.Copy
            Return My.Resources.tbrCopys16
          Case enMenuIndex.Paste
            Return My.Resources.tbrPastes16
          Case enMenuIndex.Delete
            Return My.Resources.tbrDels16
          Case enMenuIndex.SelectAll
            Return Nothing
          Case enMenuIndex.Properties
            Return My.Resources.tbrPros16
          Case Else
            Return Nothing
        End Select
      End Get
    End Property

    ''' <summary>
    ''' Same mapping as EditPictureSize16, using the 24-pixel resources. SelectAll and unlisted
    ''' indexes again give Nothing.
    ''' </summary>
    Public Shared ReadOnly Property EditPictureSize24(ByVal iMenuIndex As enMenuIndex) As Image
      Get
        Select Case iMenuIndex
          Case enMenuIndex.Undo
            Return My.Resources.tbrUndos24
          Case enMenuIndex.Redo
            Return My.Resources.tbrRedos24
          Case enMenuIndex.Cut
            Return My.Resources.tbrCuts24
          Case enMenuIndex.Copy
            Return My.Resources.tbrCopys24
          Case enMenuIndex.Paste
            Return My.Resources.tbrPastes24
          Case enMenuIndex.Delete
            Return My.Resources.tbrDels24
          Case enMenuIndex.SelectAll
            Return Nothing
          Case enMenuIndex.Properties
            Return My.Resources.tbrPros24
          Case Else
            Return Nothing
        End Select
      End Get
    End Property

    ''' <summary>
    ''' Same mapping as the 16 and 24 variants, using the 32-pixel resources. It is also the
    ''' fallback size chosen by EditPictureSize.
    ''' </summary>
    Public Shared ReadOnly Property EditPictureSize32(ByVal iMenuIndex As enMenuIndex) As Image
      Get
        Select Case iMenuIndex
          Case enMenuIndex.Undo
            Return My.Resources.tbrUndos32
          Case enMenuIndex.Redo
            Return My.Resources.tbrRedos32
          Case enMenuIndex.Cut
            Return My.Resources.tbrCuts32
          Case enMenuIndex.Copy
            Return My.Resources.tbrCopys32
          Case enMenuIndex.Paste
            Return My.Resources.tbrPastes32
          Case enMenuIndex.Delete
            Return My.Resources.tbrDels32
          Case enMenuIndex.SelectAll
            Return Nothing
          Case enMenuIndex.Properties
            Return My.Resources.tbrPros32
          Case Else
            Return Nothing
        End Select
      End Get
    End Property

    ''' <summary>
    ''' Wires an Edit menu either by adopting existing tagged drop-down items or by creating the
    ''' full set. Any exception is logged rather than thrown, so a half-wired menu can remain after
    ''' a failure.
    ''' </summary>
    Public Sub ConnectMenus(ByRef mnuEditTarget As ToolStripMenuItem)
      Try
        ' Runs only on the first call with a non-Nothing target. Once mnuCurrentEditMenu is set,
        ' repeat calls neither add items nor attach handlers a second time.
        If mnuCurrentEditMenu Is Nothing AndAlso Not mnuEditTarget Is Nothing Then
          'Deve collegare gli elementi di menu.
          If mnuEditTarget.DropDownItems.Count > 0 Then
            ' A non-empty drop-down is treated as prebuilt. Only items whose Tag matches an
            ' enMenuIndex get picked up; fields with no match stay Nothing and are skipped by the
            ' null checks below.
            priAssignMenus(mnuEditTarget)
            mnuCurrentEditMenu = mnuEditTarget
          Else
            priCreateMenus()
            mnuCurrentEditMenu = mnuEditTarget
            ' The order here fixes the layout: Undo, Redo, separator, Cut, Copy, Paste, separator,
            ' Delete, Select All, separator, Properties.
            mnuCurrentEditMenu.DropDownItems.AddRange(New ToolStripItem() {mnuEditUndo, mnuEditRedo, sepEditRedoCut, mnuEditCut, mnuEditCopy, mnuEditPaste, sepEditPasteDelete, mnuEditDelete, mnuEditSelectAll, sepEditPropertiesSelectAll, mnuEditProperties})
          End If

          'Collega gli eventi specifici.
          If Not mnuCurrentEditMenu Is Nothing Then
            ' Menu state is computed only when the drop-down is about to open, not continuously
            ' like the toolbar, so it reflects the focus at that moment.
            AddHandler mnuCurrentEditMenu.DropDownOpening, AddressOf Edit_Popup
          End If

          ' Each item gets the same three handlers. Item_Click reads the item's Tag to decide the
          ' command, so an adopted item without a numeric Tag must not reach here.
          If Not mnuEditUndo Is Nothing Then
            AddHandler mnuEditUndo.Click, AddressOf Item_Click
            AddHandler mnuEditUndo.MouseEnter, AddressOf Item_MouseEnter
            AddHandler mnuEditUndo.MouseLeave, AddressOf Item_MouseLeave
          End If
          If Not mnuEditRedo Is Nothing Then
            AddHandler mnuEditRedo.Click, AddressOf Item_Click
            AddHandler mnuEditRedo.MouseEnter, AddressOf Item_MouseEnter
            AddHandler mnuEditRedo.MouseLeave, AddressOf Item_MouseLeave
          End If
          If Not mnuEditCut Is Nothing Then
            AddHandler mnuEditCut.Click, AddressOf Item_Click
            AddHandler mnuEditCut.MouseEnter, AddressOf Item_MouseEnter
            AddHandler mnuEditCut.MouseLeave, AddressOf Item_MouseLeave
          End If
          If Not mnuEditCopy Is Nothing Then
            AddHandler mnuEditCopy.Click, AddressOf Item_Click
            AddHandler mnuEditCopy.MouseEnter, AddressOf Item_MouseEnter
            AddHandler mnuEditCopy.MouseLeave, AddressOf Item_MouseLeave
          End If
          If Not mnuEditPaste Is Nothing Then
            AddHandler mnuEditPaste.Click, AddressOf Item_Click
            AddHandler mnuEditPaste.MouseEnter, AddressOf Item_MouseEnter
            AddHandler mnuEditPaste.MouseLeave, AddressOf Item_MouseLeave
          End If
          If Not mnuEditDelete Is Nothing Then
            AddHandler mnuEditDelete.Click, AddressOf Item_Click
            AddHandler mnuEditDelete.MouseEnter, AddressOf Item_MouseEnter
            AddHandler mnuEditDelete.MouseLeave, AddressOf Item_MouseLeave
          End If
          If Not mnuEditSelectAll Is Nothing Then
            AddHandler mnuEditSelectAll.Click, AddressOf Item_Click
            AddHandler mnuEditSelectAll.MouseEnter, AddressOf Item_MouseEnter
            AddHandler mnuEditSelectAll.MouseLeave, AddressOf Item_MouseLeave
          End If
          If Not mnuEditProperties Is Nothing Then
            AddHandler mnuEditProperties.Click, AddressOf Item_Click
            AddHandler mnuEditProperties.MouseEnter, AddressOf Item_MouseEnter
            AddHandler mnuEditProperties.MouseLeave, AddressOf Item_MouseLeave
          End If
        End If
      Catch ex As Exception
        ' Failures go to the global logger instead of propagating, so a caller cannot detect that
        ' wiring failed.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
    End Sub

    ''' <summary>
    ''' Wires a toolbar either from existing tagged buttons or by appending a new set. Unlike
    ''' ConnectMenus, nothing prevents repeat calls, and each call attaches another set of handlers
    ''' to whichever buttons the fields currently hold.
    ''' </summary>
    Public Sub ConnectButtons(ByRef barTarget As ToolStrip)
      Try
        If Not barTarget Is Nothing Then
          ' 9 is the number of items appended at 203. A toolbar with fewer items, even one holding
          ' some tagged edit buttons, gets a fresh set appended instead of being adopted.
          If barTarget.Items.Count >= 9 Then
            'Deve collegare gli elementi di menu.
            priAssignButtons(barTarget)
          Else
            'Deve creare gli elementi di menu.
            priCreateButtons(barTarget)
            ' Select All is not in this list, so a created toolbar has no Select All button and
            ' tbrSelectAll stays Nothing.
            barTarget.Items.AddRange(New ToolStripItem() {tbrUndo, tbrRedo, sepRedoCut, tbrCut, tbrCopy, tbrPaste, sepPasteDelete, tbrDelete, tbrProperties})
          End If

          'Imposta lo stato dei controlli.
          priManageToolbar()
        End If

        'Collega gli eventi specifici.
        If Not tbrUndo Is Nothing Then
          ' The handler wiring sits outside the barTarget check. With a Nothing target it only
          ' affects buttons already stored by an earlier call.
          AddHandler tbrUndo.Click, AddressOf Item_Click
          AddHandler tbrUndo.MouseEnter, AddressOf Item_MouseEnter
          AddHandler tbrUndo.MouseLeave, AddressOf Item_MouseLeave
        End If

        If Not tbrRedo Is Nothing Then
          AddHandler tbrRedo.Click, AddressOf Item_Click
          AddHandler tbrRedo.MouseEnter, AddressOf Item_MouseEnter
          AddHandler tbrRedo.MouseLeave, AddressOf Item_MouseLeave
        End If

        If Not tbrCut Is Nothing Then
          AddHandler tbrCut.Click, AddressOf Item_Click
          AddHandler tbrCut.MouseEnter, AddressOf Item_MouseEnter
          AddHandler tbrCut.MouseLeave, AddressOf Item_MouseLeave
        End If

        If Not tbrCopy Is Nothing Then
          AddHandler tbrCopy.Click, AddressOf Item_Click
          AddHandler tbrCopy.MouseEnter, AddressOf Item_MouseEnter
          AddHandler tbrCopy.MouseLeave, AddressOf Item_MouseLeave
        End If

        If Not tbrPaste Is Nothing Then
          AddHandler tbrPaste.Click, AddressOf Item_Click
          AddHandler tbrPaste.MouseEnter, AddressOf Item_MouseEnter
          AddHandler tbrPaste.MouseLeave, AddressOf Item_MouseLeave
        End If

        If Not tbrDelete Is Nothing Then
          AddHandler tbrDelete.Click, AddressOf Item_Click
          AddHandler tbrDelete.MouseEnter, AddressOf Item_MouseEnter
          AddHandler tbrDelete.MouseLeave, AddressOf Item_MouseLeave
        End If

        If Not tbrSelectAll Is Nothing Then
          AddHandler tbrSelectAll.Click, AddressOf Item_Click
          AddHandler tbrSelectAll.MouseEnter, AddressOf Item_MouseEnter
          AddHandler tbrSelectAll.MouseLeave, AddressOf Item_MouseLeave
        End If

        If Not tbrProperties Is Nothing Then
          AddHandler tbrProperties.Click, AddressOf Item_Click
          AddHandler tbrProperties.MouseEnter, AddressOf Item_MouseEnter
          AddHandler tbrProperties.MouseLeave, AddressOf Item_MouseLeave
        End If
      Catch ex As Exception
        ' Same policy as ConnectMenus: exceptions are logged and swallowed.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
    End Sub

    ''' <summary>
    ''' Maps each tagged drop-down item to its field by the enMenuIndex stored in Tag. If two items
    ''' carry the same index, the later one in the collection wins.
    ''' </summary>
    Private Sub priAssignMenus(ByRef mnuEditTarget As ToolStripMenuItem)
      If Not mnuEditTarget Is Nothing AndAlso mnuEditTarget.DropDownItems.Count > 0 Then
        For Each toiEditTarget As ToolStripItem In mnuEditTarget.DropDownItems

          ' IsNumeric accepts both the Integer tags written by priCreateMenus and numeric strings
          ' set in the designer. Items without such a Tag, for example extra commands, are left
          ' untouched.
          If toiEditTarget.Tag IsNot Nothing AndAlso IsNumeric(toiEditTarget.Tag) Then
            Dim mdxMenuIndex As enMenuIndex = CType(toiEditTarget.Tag, enMenuIndex)

            If TypeOf toiEditTarget Is ToolStripMenuItem Then
              Dim tsmEditTarget As ToolStripMenuItem = DirectCast(toiEditTarget, ToolStripMenuItem)

              Select Case mdxMenuIndex
                Case enMenuIndex.Copy
                  mnuEditCopy = tsmEditTarget
                Case enMenuIndex.Cut
                  mnuEditCut = tsmEditTarget
                Case enMenuIndex.Delete
                  mnuEditDelete = tsmEditTarget
                Case enMenuIndex.Divider1
                  sepEditRedoCut = toiEditTarget
                Case enMenuIndex.Divider2
                  sepEditPasteDelete = toiEditTarget
                Case enMenuIndex.Divider3
                  sepEditPropertiesSelectAll = toiEditTarget
                Case enMenuIndex.Paste
                  mnuEditPaste = tsmEditTarget
                Case enMenuIndex.Properties
                  mnuEditProperties = tsmEditTarget
                Case enMenuIndex.Redo
                  mnuEditRedo = tsmEditTarget
                Case enMenuIndex.SelectAll
                  mnuEditSelectAll = tsmEditTarget
                Case enMenuIndex.Undo
                  mnuEditUndo = tsmEditTarget
              End Select
            ElseIf TypeOf toiEditTarget Is ToolStripSeparator Then
              ' Separators can only match the three Divider indexes. A separator tagged with a
              ' command index is ignored.
              Dim tssEditTarget As ToolStripSeparator = DirectCast(toiEditTarget, ToolStripSeparator)

              Select Case mdxMenuIndex
                Case enMenuIndex.Divider1
                  sepEditRedoCut = tssEditTarget
                Case enMenuIndex.Divider2
                  sepEditPasteDelete = tssEditTarget
                Case enMenuIndex.Divider3
                  sepEditPropertiesSelectAll = tssEditTarget
              End Select
            End If
          End If

        Next
      End If
    End Sub

    ''' <summary>
    ''' Toolbar counterpart of priAssignMenus. Buttons fill the command fields and separators the
    ''' divider fields, with later duplicates overwriting earlier ones.
    ''' </summary>
    Private Sub priAssignButtons(ByRef barTarget As ToolStrip)
      If Not barTarget Is Nothing AndAlso barTarget.Items.Count > 0 Then
        For Each toiEditTarget As ToolStripItem In barTarget.Items

          If toiEditTarget.Tag IsNot Nothing AndAlso IsNumeric(toiEditTarget.Tag) Then
            Dim mdxMenuIndex As enMenuIndex = CType(toiEditTarget.Tag, enMenuIndex)

            ' Only ToolStripButton and ToolStripSeparator are recognised. Other toolbar item types
            ' are skipped even if tagged.
            If TypeOf toiEditTarget Is ToolStripButton Then
              Dim tsbEditTarget As ToolStripButton = DirectCast(toiEditTarget, ToolStripButton)

              Select Case mdxMenuIndex
                Case enMenuIndex.Copy
                  tbrCopy = tsbEditTarget
                Case enMenuIndex.Cut
                  tbrCut = tsbEditTarget
                Case enMenuIndex.Delete
                  tbrDelete = tsbEditTarget
                Case enMenuIndex.Paste
                  tbrPaste = tsbEditTarget
                Case enMenuIndex.Properties
                  tbrProperties = tsbEditTarget
                Case enMenuIndex.Redo
                  tbrRedo = tsbEditTarget
                Case enMenuIndex.SelectAll
                  tbrSelectAll = tsbEditTarget
                Case enMenuIndex.Undo
                  tbrUndo = tsbEditTarget
              End Select
            ElseIf TypeOf toiEditTarget Is ToolStripSeparator Then
              Dim tssEditTarget As ToolStripSeparator = DirectCast(toiEditTarget, ToolStripSeparator)

              Select Case mdxMenuIndex
                Case enMenuIndex.Divider1
                  sepRedoCut = tssEditTarget
                Case enMenuIndex.Divider2
                  sepPasteDelete = tssEditTarget
                Case enMenuIndex.Divider3
                  sepPropertiesSelectAll = tssEditTarget
              End Select
            End If
          End If

        Next
      End If
    End Sub

    ''' <summary>
    ''' Builds the full menu item set with 16-pixel images. Captions and tooltips are passed through
    ''' BaseApp.GetString before use.
    ''' </summary>
    Private Sub priCreateMenus()
      mnuEditUndo = New ToolStripMenuItem(BaseApp.GetString("&Annulla"), EditPictureSize16(enMenuIndex.Undo))
      mnuEditRedo = New ToolStripMenuItem(BaseApp.GetString("&Ripristina"), EditPictureSize16(enMenuIndex.Redo))
      sepEditRedoCut = New ToolStripSeparator()
      mnuEditCut = New ToolStripMenuItem(BaseApp.GetString("&Taglia"), EditPictureSize16(enMenuIndex.Cut))
      mnuEditCopy = New ToolStripMenuItem(BaseApp.GetString("&Copia"), EditPictureSize16(enMenuIndex.Copy))
      mnuEditPaste = New ToolStripMenuItem(BaseApp.GetString("&Incolla"), EditPictureSize16(enMenuIndex.Paste))
      sepEditPasteDelete = New ToolStripSeparator()
      mnuEditDelete = New ToolStripMenuItem(BaseApp.GetString("&Elimina"), EditPictureSize16(enMenuIndex.Delete))
      mnuEditSelectAll = New ToolStripMenuItem(BaseApp.GetString("Selezi&ona tutto"), EditPictureSize16(enMenuIndex.SelectAll))
      sepEditPropertiesSelectAll = New ToolStripSeparator()
      mnuEditProperties = New ToolStripMenuItem(BaseApp.GetString("&Proprietà"), EditPictureSize16(enMenuIndex.Properties))

      ' Tags are stored as Integer so that Item_Click, Item_MouseEnter and a later priAssignMenus
      ' can read them back through IsNumeric and CType.
      mnuEditUndo.Tag = CInt(enMenuIndex.Undo)
      ' These shortcuts fire Item_Click like a mouse click, so Ctrl+Z and the others act on
      ' whichever control has focus when pressed.
      mnuEditUndo.ShortcutKeys = CType(Keys.Control Or Keys.Z, Keys)
      mnuEditUndo.ToolTipText = BaseApp.GetString("Annulla l'ultima operazione")
      mnuEditRedo.Tag = CInt(enMenuIndex.Redo)
      mnuEditRedo.ShortcutKeys = CType(Keys.Control Or Keys.Y, Keys)
      mnuEditRedo.ToolTipText = BaseApp.GetString("Ripristina l'ultima operazione annullata")
      sepEditRedoCut.Tag = CInt(enMenuIndex.Divider1)
      mnuEditCut.Tag = CInt(enMenuIndex.Cut)
      mnuEditCut.ShortcutKeys = CType(Keys.Control Or Keys.X, Keys)
      mnuEditCut.ToolTipText = BaseApp.GetString("Sposta l'elemento selezionato negli appunti")
      mnuEditCopy.Tag = CInt(enMenuIndex.Copy)
      mnuEditCopy.ShortcutKeys = CType(Keys.Control Or Keys.C, Keys)
      mnuEditCopy.ToolTipText = BaseApp.GetString("Copia l'elemento selezionato")
      mnuEditPaste.Tag = CInt(enMenuIndex.Paste)
      mnuEditPaste.ShortcutKeys = CType(Keys.Control Or Keys.V, Keys)
      mnuEditPaste.ToolTipText = BaseApp.GetString("Incolla il contenuto degli appunti")
      sepEditPasteDelete.Tag = CInt(enMenuIndex.Divider2)
      mnuEditDelete.Tag = CInt(enMenuIndex.Delete)
      ' Delete gets no shortcut key, and Properties is bound to F10 below.
      mnuEditDelete.ToolTipText = BaseApp.GetString("Rimuove l'elemento selezionato")
      mnuEditSelectAll.Tag = CInt(enMenuIndex.SelectAll)
      mnuEditSelectAll.ShortcutKeys = CType(Keys.Control Or Keys.A, Keys)
      mnuEditSelectAll.ToolTipText = BaseApp.GetString("Seleziona tutti gli elementi presenti")
      sepEditPropertiesSelectAll.Tag = CInt(enMenuIndex.Divider3)
      mnuEditProperties.Tag = CInt(enMenuIndex.Properties)
      mnuEditProperties.ShortcutKeys = Keys.F10
      mnuEditProperties.ToolTipText = BaseApp.GetString("Mostra le proprietà dell'elemento selezionato")
    End Sub

    ''' <summary>
    ''' Builds toolbar buttons sized from the toolbar's ImageScalingSize. The captions use keys
    ''' prefixed with "Edit:", which differ from the menu captions.
    ''' </summary>
    Private Sub priCreateButtons(ByRef barTarget As ToolStrip)
      ' The pixel height is used directly as an enIconSize value. Only heights equal to a member's
      ' numeric value match it, and any other height goes to the 32x32 branch of EditPictureSize.
      Dim icsCurrent As enIconSize = barTarget.ImageScalingSize.Height
      ' At the smallest size the image sits beside the text; at every other size it sits above the
      ' text.
      Dim tirImage As TextImageRelation = If(icsCurrent = enIconSize.Size16x16, TextImageRelation.ImageBeforeText, TextImageRelation.ImageAboveText)

      tbrUndo = New ToolStripButton(BaseApp.GetString("Edit:Annulla"), EditPictureSize(icsCurrent, enMenuIndex.Undo))
      tbrRedo = New ToolStripButton(BaseApp.GetString("Edit:Ripristina"), EditPictureSize(icsCurrent, enMenuIndex.Redo))
      sepRedoCut = New ToolStripSeparator()
      tbrCut = New ToolStripButton(BaseApp.GetString("Edit:Taglia"), EditPictureSize(icsCurrent, enMenuIndex.Cut))
      tbrCopy = New ToolStripButton(BaseApp.GetString("Edit:Copia"), EditPictureSize(icsCurrent, enMenuIndex.Copy))
      tbrPaste = New ToolStripButton(BaseApp.GetString("Edit:Incolla"), EditPictureSize(icsCurrent, enMenuIndex.Paste))
      sepPasteDelete = New ToolStripSeparator()
      tbrDelete = New ToolStripButton(BaseApp.GetString("Edit:Elimina"), EditPictureSize(icsCurrent, enMenuIndex.Delete))
      tbrProperties = New ToolStripButton(BaseApp.GetString("Edit:Proprietà"), EditPictureSize(icsCurrent, enMenuIndex.Properties))

      tbrUndo.Tag = CInt(enMenuIndex.Undo)
      tbrUndo.TextImageRelation = tirImage
      tbrUndo.ToolTipText = BaseApp.GetString("Annulla l'ultima operazione")
      tbrRedo.Tag = CInt(enMenuIndex.Redo)
      tbrRedo.TextImageRelation = tirImage
      tbrRedo.ToolTipText = BaseApp.GetString("Ripristina l'ultima operazione annullata")
      sepRedoCut.Tag = CInt(enMenuIndex.Divider1)
      tbrCut.Tag = CInt(enMenuIndex.Cut)
      tbrCut.TextImageRelation = tirImage
      tbrCut.ToolTipText = BaseApp.GetString("Sposta l'elemento selezionato negli appunti")
      tbrCopy.Tag = CInt(enMenuIndex.Copy)
      tbrCopy.TextImageRelation = tirImage
      tbrCopy.ToolTipText = BaseApp.GetString("Copia l'elemento selezionato")
      tbrPaste.Tag = CInt(enMenuIndex.Paste)
      tbrPaste.TextImageRelation = tirImage
      tbrPaste.ToolTipText = BaseApp.GetString("Incolla il contenuto degli appunti")
      sepPasteDelete.Tag = CInt(enMenuIndex.Divider2)
      tbrDelete.Tag = CInt(enMenuIndex.Delete)
      tbrDelete.TextImageRelation = tirImage
      tbrDelete.ToolTipText = BaseApp.GetString("Rimuove l'elemento selezionato")
      tbrProperties.Tag = CInt(enMenuIndex.Properties)
      tbrProperties.TextImageRelation = tirImage
      tbrProperties.ToolTipText = BaseApp.GetString("Mostra le proprietà dell'elemento selezionato")
    End Sub

    ''' <summary>
    ''' Applies the current edit state to the toolbar. Only Undo, Redo and the Redo/Cut separator
    ''' change visibility; the remaining buttons only change Enabled.
    ''' </summary>
    Private Sub priManageToolbar()
      Dim mdxState As enEditMenuState = priGetEditState()

      ' The separator is shown when Undo or Redo is visible, so hiding both removes the gap before
      ' Cut. For example, a plain TextBox sets UndoVisible but not RedoVisible, so Redo is hidden
      ' while Undo and the separator stay visible.
      Dim blnRedoSeparate As Boolean = False

      ' Every field is null-checked because adopted toolbars may lack any button, and tbrSelectAll
      ' is Nothing on created toolbars.
      If Not tbrUndo Is Nothing Then
        tbrUndo.Visible = (mdxState And enEditMenuState.UndoVisible) <> 0
        tbrUndo.Enabled = (mdxState And enEditMenuState.UndoEnabled) <> 0

        If Not blnRedoSeparate Then
          blnRedoSeparate = mdxState.HasFlag(enEditMenuState.UndoVisible)
        End If
      End If

      If Not tbrRedo Is Nothing Then
        tbrRedo.Visible = (mdxState And enEditMenuState.RedoVisible) <> 0
        tbrRedo.Enabled = (mdxState And enEditMenuState.RedoEnabled) <> 0

        If Not blnRedoSeparate Then
          blnRedoSeparate = mdxState.HasFlag(enEditMenuState.RedoVisible)
        End If
      End If

      If Not sepRedoCut Is Nothing Then
        sepRedoCut.Visible = blnRedoSeparate
      End If

      If Not tbrCut Is Nothing Then
        tbrCut.Enabled = (mdxState And enEditMenuState.CutEnabled) <> 0
      End If

      If Not tbrCopy Is Nothing Then
        tbrCopy.Enabled = (mdxState And enEditMenuState.CopyEnabled) <> 0
      End If

      If Not tbrPaste Is Nothing Then
        tbrPaste.Enabled = (mdxState And enEditMenuState.PasteEnabled) <> 0
      End If

      If Not tbrDelete Is Nothing Then
        tbrDelete.Enabled = (mdxState And enEditMenuState.DeleteEnabled) <> 0
      End If

      If Not tbrSelectAll Is Nothing Then
        tbrSelectAll.Enabled = (mdxState And enEditMenuState.SelectAllEnabled) <> 0
      End If

      If Not tbrProperties Is Nothing Then
        tbrProperties.Enabled = (mdxState And enEditMenuState.PropertiesEnabled) <> 0
      End If
    End Sub

    ''' <summary>
    ''' Finds the focused control and dispatches on its kind. A TextBoxBase is checked first, then a
    ''' ComboBox whose style is DropDown; anything else is resolved by walking up to an
    ''' ISupportsEdit ancestor.
    ''' </summary>
    Private Function priGetEditState() As enEditMenuState
      Dim mdxReturn As enEditMenuState = enEditMenuState.None

      'Ottiene il controllo con il focus.
      Dim hEdit As IntPtr = clWin32API.GetFocus()
      ' The native focus handle is turned into a Control here. A Nothing result matches neither
      ' TypeOf test and ends in the parent walk, which returns Nothing and so gives None.
      Dim ctrlTarget As Control = clWin32API.GetFrameworkControl(hEdit)

      If TypeOf (ctrlTarget) Is TextBoxBase Then
        'È un controllo di testo.
        mdxReturn = priGetTextBoxEditState(DirectCast(ctrlTarget, TextBoxBase))
      ElseIf TypeOf (ctrlTarget) Is ComboBox AndAlso DirectCast(ctrlTarget, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then
        'È una combo-box modificabile.
        mdxReturn = priGetComboBoxEditState(hEdit, DirectCast(ctrlTarget, ComboBox))
      Else
        Dim ctrlEditable As ISupportsEdit = priGetISupportsEditControl(ctrlTarget)

        If Not ctrlEditable Is Nothing Then
          mdxReturn = priGetISupportsEditState(ctrlEditable)
        Else
          ' With no editable target every flag is clear, so Undo and Redo are hidden and all other
          ' commands disabled.
          mdxReturn = enEditMenuState.None
        End If
      End If

      Return mdxReturn
    End Function

    ''' <summary>
    ''' Builds the state for a text control. UndoVisible is always set, so Undo always appears for
    ''' text boxes, even when it is disabled.
    ''' </summary>
    Private Function priGetTextBoxEditState(ByVal txtTarget As TextBoxBase) As enEditMenuState
      Dim mdxReturn As enEditMenuState = enEditMenuState.UndoVisible

      ' A Tag implementing ISupportsEdit replaces all built-in text box logic. Item_Click honours
      ' the same Tag, so state and command stay consistent.
      If txtTarget.Tag IsNot Nothing AndAlso TypeOf (txtTarget.Tag) Is ISupportsEdit Then
        'Il Tag del controllo definisce dei comportamenti personalizzati per esso.
        mdxReturn = priGetISupportsEditState(DirectCast(txtTarget.Tag, ISupportsEdit))
      Else
        ' Editable means neither ReadOnly nor disabled. Read-only text still allows Copy and
        ' Select All, but never Cut, Delete or Paste.
        Dim blnIsEditable As Boolean = Not txtTarget.ReadOnly AndAlso txtTarget.Enabled
        Dim blnHasSelection As Boolean = txtTarget.SelectionLength > 0
        ' The length value is computed but not used in any flag below.
        Dim intTextLength As Integer = clWin32API.GetTextLength(txtTarget.Handle)
        Dim blnIsRichTextBox As Boolean = TypeOf txtTarget Is RichTextBox

        ' Only RichTextBox exposes Redo, so a plain TextBox never shows the Redo entry.
        If blnIsRichTextBox Then
          'I controlli di tipo RichTextBox possono ripristinare l'ultima operazione annullata.
          mdxReturn = mdxReturn Or enEditMenuState.RedoVisible

          'Il controllo di testo può ripristinare l'ultima operazione annullata.
          If DirectCast(txtTarget, RichTextBox).CanRedo Then
            mdxReturn = mdxReturn Or enEditMenuState.RedoEnabled
          End If
        End If

        'Il controllo di testo può annullare l'ultima operazione.
        If txtTarget.CanUndo Then
          mdxReturn = mdxReturn Or enEditMenuState.UndoEnabled
        End If

        'Il controllo di testo può selezionare parte del proprio testo, torna utile in quanto indica che il controllo viene gestito con azioni specifiche del testo.
        If txtTarget.CanSelect Then
          mdxReturn = mdxReturn Or enEditMenuState.SelectAllEnabled
        End If

        'Il controllo può copiare.
        If blnHasSelection Then
          mdxReturn = mdxReturn Or enEditMenuState.CopyEnabled
        End If

        'Il controllo è abilitato alla modifica.
        If blnIsEditable Then
          ' Example: an editable TextBox with 3 selected characters and text on the clipboard
          ' yields UndoVisible, CopyEnabled, CutEnabled, DeleteEnabled, PasteEnabled,
          ' SelectAllEnabled, plus UndoEnabled when CanUndo is true.
          If blnHasSelection Then
            'C'è una selezione nel controllo.
            mdxReturn = mdxReturn Or enEditMenuState.CutEnabled
            mdxReturn = mdxReturn Or enEditMenuState.DeleteEnabled
          End If

          If blnIsRichTextBox Then
            'Può incollare qualcosa; in questo caso siamo abbastanza ottimisti: per le RichTextBox c'è un innesto via Win32API che però non restituisce correttamente il valore di ritorno atteso.
            If clWin32API.CanPasteAnyFormat(txtTarget.Handle) Then
              mdxReturn = mdxReturn Or enEditMenuState.PasteEnabled
            End If
          Else
            'Può incollare qualcosa: sono tante le possibilità, alla fine però si passa per la Clipboard (ovviamente, chiusa dentro quella del sistema operativo).
            Try
              ' Only text on the clipboard enables Paste for plain text boxes; images or files
              ' leave it disabled.
              If Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then
                mdxReturn = mdxReturn Or enEditMenuState.PasteEnabled
              End If
            Catch ex As Exception
            End Try
          End If
        End If
      End If

      Return mdxReturn
    End Function

    ''' <summary>
    ''' Builds the state for an editable combo box. Redo and Properties are never set, so Redo is
    ''' hidden and Properties disabled while a combo has focus.
    ''' </summary>
    Private Function priGetComboBoxEditState(ByVal hEdit As IntPtr, ByVal comTarget As ComboBox) As enEditMenuState
      'Per quanto riguarda il controllo:
      '1) Se è vuoto, allora non ci sono voci.
      '2) Se ha del testo, allora ha il menu di modifica.

      'La combo-box deve abilitare qualcosa presente nella clipboard.
      Dim mdxReturn As enEditMenuState = enEditMenuState.UndoVisible
      ' A combo has no read-only mode here, so Enabled alone decides whether Cut, Delete and Paste
      ' can be offered.
      Dim blnIsEditable As Boolean = comTarget.Enabled
      Dim blnIsPasteable As Boolean = False
      Dim blnHasSelection As Boolean = comTarget.SelectionLength > 0
      Dim blnHasText As Boolean = comTarget.Text.Length > 0

      Try
        ' The clipboard is read before the Enabled check, and a failure is swallowed so Paste
        ' simply stays off.
        blnIsPasteable = Clipboard.GetDataObject.GetDataPresent(DataFormats.Text)
      Catch ex As Exception
      End Try

      'La combo-box può annullare l'ultima operazione.
      If clWin32API.CanUndo(clWin32API.GetFocus()) Then
        mdxReturn = mdxReturn Or enEditMenuState.UndoEnabled
      End If

      'Il controllo è abilitato alla modifica.
      If blnIsEditable Then
        If blnHasSelection Then
          'Può effettuare un taglio se ha qualcosa nella selezione.
          mdxReturn = mdxReturn Or enEditMenuState.CutEnabled

          'Può eliminare qualcosa se ha selezionato del testo.
          mdxReturn = mdxReturn Or enEditMenuState.DeleteEnabled
        End If

        If blnIsPasteable Then
          'Può incollare qualcosa con la clipboard.
          mdxReturn = mdxReturn Or enEditMenuState.PasteEnabled
        End If
      End If

      ' Copy depends only on a selection, so a disabled combo with selected text still offers
      ' Copy.
      If blnHasSelection Then
        'Può copiare qualcosa (a prescindere da tutto).
        mdxReturn = mdxReturn Or enEditMenuState.CopyEnabled
      End If

      ' Select All depends on text being present, unlike text boxes, where it depends on
      ' CanSelect.
      If blnHasText Then
        'Può selezionare il testo presente.
        mdxReturn = mdxReturn Or enEditMenuState.SelectAllEnabled
      End If

      Return mdxReturn
    End Function

    ''' <summary>
    ''' Translates each ISupportsEdit property into its flag, so the control fully decides
    ''' visibility of Undo and Redo as well as enablement.
    ''' </summary>
    Private Function priGetISupportsEditState(ByVal ctrlTarget As ISupportsEdit) As enEditMenuState
      Dim mdxReturn As enEditMenuState = enEditMenuState.None

      If ctrlTarget.UndoVisible Then mdxReturn = mdxReturn Or enEditMenuState.UndoVisible
      If ctrlTarget.CanUndo Then mdxReturn = mdxReturn Or enEditMenuState.UndoEnabled
      If ctrlTarget.RedoVisible Then mdxReturn = mdxReturn Or enEditMenuState.RedoVisible
      If ctrlTarget.CanRedo Then mdxReturn = mdxReturn Or enEditMenuState.RedoEnabled
      If ctrlTarget.CanCut Then mdxReturn = mdxReturn Or enEditMenuState.CutEnabled
      If ctrlTarget.CanCopy Then mdxReturn = mdxReturn Or enEditMenuState.CopyEnabled
      If ctrlTarget.CanPaste Then mdxReturn = mdxReturn Or enEditMenuState.PasteEnabled
      If ctrlTarget.CanSelectAll Then mdxReturn = mdxReturn Or enEditMenuState.SelectAllEnabled
      If ctrlTarget.CanDelete Then mdxReturn = mdxReturn Or enEditMenuState.DeleteEnabled
      If ctrlTarget.CanShowProperties Then mdxReturn = mdxReturn Or enEditMenuState.PropertiesEnabled

      ' Controls implementing the extended interface are given the computed state through
      ' OnGettingISupportsEditState after the standard flags are set.
      If TypeOf (ctrlTarget) Is ISupportsEditExtended Then DirectCast(ctrlTarget, ISupportsEditExtended).OnGettingISupportsEditState(ctrlTarget, mdxReturn)

      Return mdxReturn
    End Function

    ''' <summary>
    ''' Walks Parent links from the focused control until one implements ISupportsEdit. Reaching the
    ''' top yields Nothing, so focus inside a custom editor's child control still resolves to the
    ''' editor.
    ''' </summary>
    Private Function priGetISupportsEditControl(ByVal ctrlFocus As Control) As ISupportsEdit
      While Not TypeOf (ctrlFocus) Is ISupportsEdit AndAlso Not ctrlFocus Is Nothing
        'Risale la gerarchia finché non trova un controllo che supporta l'interfaccia oppure si ferma quando non ci sono più controlli in gerarchia.
        ctrlFocus = ctrlFocus.Parent
      End While

      'Se non è stato trovato un controllo ritorna Nothing.
      Return DirectCast(ctrlFocus, ISupportsEdit)
    End Function

    ''' <summary>
    ''' Runs the command on a standard text control. Properties has no case and does nothing here.
    ''' </summary>
    Private Sub priDoTextBoxCommand(ByVal txtTarget As TextBoxBase, ByVal iMenuIndex As enMenuIndex)
      Select Case iMenuIndex
        Case enMenuIndex.Cut
          txtTarget.Cut()
        Case enMenuIndex.Copy
          txtTarget.Copy()
        Case enMenuIndex.Paste
          txtTarget.Paste()
        Case enMenuIndex.Delete
          ' Delete clears the selection by replacing it with an empty string. With no selection it
          ' changes nothing.
          txtTarget.SelectedText = String.Empty
        Case enMenuIndex.Undo
          txtTarget.Undo()
        Case enMenuIndex.Redo
          ' Redo is silently ignored for a plain TextBox, matching the hidden Redo entry from
          ' priGetTextBoxEditState.
          If TypeOf (txtTarget) Is RichTextBox Then DirectCast(txtTarget, RichTextBox).Redo()
        Case enMenuIndex.SelectAll
          txtTarget.SelectAll()
      End Select
    End Sub

    ''' <summary>
    ''' Cut, Copy, Paste and Undo go through the focused native handle, while Delete and Select All
    ''' use the ComboBox members. Redo and Properties are no-ops.
    ''' </summary>
    Private Sub priDoComboBoxCommand(ByVal hEdit As IntPtr, ByVal comTarget As ComboBox, ByVal iMenuIndex As enMenuIndex)
      Select Case iMenuIndex
        Case enMenuIndex.Cut
          clWin32API.Cut(hEdit)
        Case enMenuIndex.Copy
          clWin32API.Copy(hEdit)
        Case enMenuIndex.Paste
          clWin32API.Paste(hEdit)
        Case enMenuIndex.Delete
          comTarget.SelectedText = String.Empty
        Case enMenuIndex.Undo
          clWin32API.Undo(hEdit)
        Case enMenuIndex.SelectAll
          comTarget.SelectAll()
      End Select
    End Sub

    ''' <summary>
    ''' Forwards each command to the control's own implementation. Every enMenuIndex command has a
    ''' case here, including Properties.
    ''' </summary>
    Private Sub priDoISupportsEditCommand(ByVal ctrlTarget As ISupportsEdit, ByVal iMenuIndex As enMenuIndex)
      Select Case iMenuIndex
        Case enMenuIndex.Cut
          ctrlTarget.Cut()
        Case enMenuIndex.Copy
          ctrlTarget.Copy()
        Case enMenuIndex.Paste
          ctrlTarget.Paste()
        Case enMenuIndex.Delete
          ctrlTarget.Delete()
        Case enMenuIndex.Undo
          ctrlTarget.Undo()
        Case enMenuIndex.Redo
          ctrlTarget.Redo()
        Case enMenuIndex.SelectAll
          ctrlTarget.SelectAll()
        Case enMenuIndex.Properties
          ctrlTarget.ShowProperties()
      End Select
    End Sub

    ''' <summary>
    ''' Drives toolbar refresh. The menu does not depend on this because it refreshes on
    ''' DropDownOpening.
    ''' </summary>
    Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
      'Questo evento viene chiamato molto spesso e tenere attivo il check di abilitazione e visibilità della toolbar è molto dispendioso.
      'Si limita l'esecuzione a non oltre una volta ogni decimo di secondo.
      Dim lngCurrentTicks As Long = Date.Now.Ticks

      ' 1,000,000 ticks of 100 ns is 0.1 s. For example, last update at T: an idle event at
      ' T+500,000 is skipped and one at T+1,200,000 refreshes. A clock moved backwards (current
      ' below last) also refreshes and resets the baseline.
      If lngCurrentTicks > Me.lngLastToolbarUpdate + 1000000 OrElse lngCurrentTicks < Me.lngLastToolbarUpdate Then
        lngLastToolbarUpdate = lngCurrentTicks
        priManageToolbar()
      End If
    End Sub

    ''' <summary>
    ''' Menu counterpart of priManageToolbar, run each time the Edit drop-down opens. The same rules
    ''' apply: only Undo, Redo and the Redo/Cut separator change visibility.
    ''' </summary>
    Private Sub Edit_Popup(ByVal sender As Object, ByVal e As EventArgs)
      Dim mdxState As enEditMenuState = priGetEditState()

      Dim blnRedoSeparate As Boolean = False

      ' Items are null-checked because an adopted menu may lack any of them.
      If Not mnuEditUndo Is Nothing Then
        mnuEditUndo.Visible = (mdxState And enEditMenuState.UndoVisible) <> 0
        mnuEditUndo.Enabled = (mdxState And enEditMenuState.UndoEnabled) <> 0

        If Not blnRedoSeparate Then
          blnRedoSeparate = mdxState.HasFlag(enEditMenuState.UndoVisible)
        End If
      End If

      If Not mnuEditRedo Is Nothing Then
        mnuEditRedo.Visible = (mdxState And enEditMenuState.RedoVisible) <> 0
        mnuEditRedo.Enabled = (mdxState And enEditMenuState.RedoEnabled) <> 0

        If Not blnRedoSeparate Then
          blnRedoSeparate = mdxState.HasFlag(enEditMenuState.RedoVisible)
        End If
      End If

      If Not sepEditRedoCut Is Nothing Then
        sepEditRedoCut.Visible = blnRedoSeparate
      End If

      If Not mnuEditCut Is Nothing Then
        mnuEditCut.Enabled = (mdxState And enEditMenuState.CutEnabled) <> 0
      End If

      If Not mnuEditCopy Is Nothing Then
        mnuEditCopy.Enabled = (mdxState And enEditMenuState.CopyEnabled) <> 0
      End If

      If Not mnuEditPaste Is Nothing Then
        mnuEditPaste.Enabled = (mdxState And enEditMenuState.PasteEnabled) <> 0
      End If

      If Not mnuEditDelete Is Nothing Then
        mnuEditDelete.Enabled = (mdxState And enEditMenuState.DeleteEnabled) <> 0
      End If

      If Not mnuEditSelectAll Is Nothing Then
        mnuEditSelectAll.Enabled = (mdxState And enEditMenuState.SelectAllEnabled) <> 0
      End If

      If Not mnuEditProperties Is Nothing Then
        mnuEditProperties.Enabled = (mdxState And enEditMenuState.PropertiesEnabled) <> 0
      End If
    End Sub

    ''' <summary>
    ''' Runs the clicked item's command on the focused control, using the same dispatch order as
    ''' priGetEditState so that an enabled command reaches the control whose state enabled it.
    ''' </summary>
    Private Sub Item_Click(ByVal sender As Object, ByVal e As EventArgs)
      Dim tsiSource As ToolStripItem = TryCast(sender, ToolStripItem)

      'Ottiene il controllo con il focus e il comando richiesto.
      Dim hEdit As IntPtr = clWin32API.GetFocus()
      Dim ctlCurrent As Control = clWin32API.GetFrameworkControl(hEdit)
      ' The command comes from the item's Tag, so every item wired to this handler must carry an
      ' enMenuIndex value.
      Dim mdxMenuIndex As enMenuIndex = CType(tsiSource.Tag, enMenuIndex)

      If TypeOf (ctlCurrent) Is TextBoxBase Then
        ' A Tag implementing ISupportsEdit takes precedence over the built-in text box commands,
        ' mirroring priGetTextBoxEditState.
        If Not ctlCurrent.Tag Is Nothing AndAlso TypeOf (ctlCurrent.Tag) Is ISupportsEdit Then
          'Il controllo non è standard ma siccome gestisce la stessa interfaccia, lo trattiamo allo stesso modo.
          priDoISupportsEditCommand(DirectCast(ctlCurrent.Tag, ISupportsEdit), mdxMenuIndex)
        Else
          priDoTextBoxCommand(DirectCast(ctlCurrent, TextBoxBase), mdxMenuIndex)
        End If
      ElseIf TypeOf (ctlCurrent) Is ComboBox AndAlso DirectCast(ctlCurrent, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then
        priDoComboBoxCommand(hEdit, DirectCast(ctlCurrent, ComboBox), mdxMenuIndex)
      Else
        Dim ctrlEditable As ISupportsEdit = priGetISupportsEditControl(ctlCurrent)

        ' When nothing editable has focus, the click is ignored.
        If Not ctrlEditable Is Nothing Then
          priDoISupportsEditCommand(ctrlEditable, mdxMenuIndex)
        End If
      End If
    End Sub
    ''' <summary>
    ''' Shows the item's description on the logger's "Indicate" channel while the pointer is over
    ''' it. Items with no recognised Tag, such as separators, clear the channel instead.
    ''' </summary>
    Private Sub Item_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
      Dim strText As String = String.Empty

      If Not sender Is Nothing AndAlso TypeOf sender Is ToolStripItem Then
        With DirectCast(sender, ToolStripItem)
          If Not .Tag Is Nothing AndAlso IsNumeric(.Tag) Then
            Select Case CType(.Tag, enMenuIndex)
              Case enMenuIndex.Undo
                strText = BaseApp.GetString("Annulla l'ultima operazione")
              Case enMenuIndex.Redo
                strText = BaseApp.GetString("Ripristina l'ultima operazione annullata")
              Case enMenuIndex.Cut
                strText = BaseApp.GetString("Sposta l'elemento selezionato negli appunti")
              Case enMenuIndex.Copy
                strText = BaseApp.GetString("Copia l'elemento selezionato")
              Case enMenuIndex.Paste
                strText = BaseApp.GetString("Incolla il contenuto degli appunti")
              Case enMenuIndex.SelectAll
                strText = BaseApp.GetString("Seleziona tutti gli elementi presenti")
              Case enMenuIndex.Delete
                strText = BaseApp.GetString("Rimuove l'elemento selezionato")
              Case enMenuIndex.Properties
                strText = BaseApp.GetString("Mostra le proprietà dell'elemento selezionato")
            End Select
          End If
        End With
      End If

      If String.IsNullOrEmpty(strText) Then
        BaseApp.Current.GlobalLogger.Clear("Indicate")
      Else
        BaseApp.Current.GlobalLogger.AppendLine("Indicate", enGlobalLoggerSeverity.Info, strText)
      End If
    End Sub
    ''' <summary>
    ''' Always clears the "Indicate" channel, whatever text MouseEnter placed there.
    ''' </summary>
    Private Sub Item_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
      BaseApp.Current.GlobalLogger.Clear("Indicate")
    End Sub

    ''' <summary>
    ''' Subscribes to Application.Idle immediately, so the toolbar refresh loop runs even before any
    ''' toolbar is connected. With no buttons stored, each refresh still computes the state but
    ''' touches no item.
    ''' </summary>
    Public Sub New()
      MyBase.New()

      AddHandler Application.Idle, AddressOf Application_Idle

      lngLastToolbarUpdate = 0
      mnuCurrentEditMenu = Nothing

      'Menu strip menus.
      mnuEditUndo = Nothing
      mnuEditRedo = Nothing
      mnuEditCut = Nothing
      mnuEditCopy = Nothing
      mnuEditPaste = Nothing
      mnuEditDelete = Nothing
      sepEditRedoCut = Nothing
      sepEditPasteDelete = Nothing
      mnuEditSelectAll = Nothing
      sepEditPropertiesSelectAll = Nothing
      mnuEditProperties = Nothing

      'Toolbar buttons.
      tbrUndo = Nothing
      tbrRedo = Nothing
      tbrCut = Nothing
      tbrCopy = Nothing
      tbrPaste = Nothing
      tbrDelete = Nothing
      sepRedoCut = Nothing
      sepPasteDelete = Nothing
      tbrSelectAll = Nothing
      sepPropertiesSelectAll = Nothing
      tbrProperties = Nothing
    End Sub
    ''' <summary>
    ''' Convenience constructor that wires a menu and a toolbar in that order. Either argument may
    ''' be Nothing to skip that part.
    ''' </summary>
    Public Sub New(ByRef mnuCurrentEditMenuNEW As ToolStripMenuItem, ByRef barTargetNEW As ToolStrip)
      Me.New()

      If Not mnuCurrentEditMenuNEW Is Nothing Then
        ConnectMenus(mnuCurrentEditMenuNEW)
      End If

      If Not barTargetNEW Is Nothing Then
        ConnectButtons(barTargetNEW)
      End If
    End Sub

#Region " IDisposable Support "
    ''' <summary>
    ''' Set after the first Dispose so later calls skip the handler removal.
    ''' </summary>
    Private disposedValue As Boolean        ' Per rilevare chiamate ridondanti

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      ' Only the Application.Idle subscription is released. Handlers attached to menu items and
      ' buttons stay in place.
      If Not Me.disposedValue Then
        If disposing Then
          RemoveHandler Application.Idle, AddressOf Application_Idle
        End If
      End If
      Me.disposedValue = True
    End Sub

    ' Questo codice è aggiunto da Visual Basic per implementare in modo corretto il modello Disposable.
    Public Sub Dispose() Implements IDisposable.Dispose
      ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(ByVal disposing As Boolean).
      Dispose(True)
      ' No finalizer is declared in the class, so this call only matters for a derived class that
      ' adds one.
      GC.SuppressFinalize(Me)
    End Sub
#End Region

  End Class

End Namespace
