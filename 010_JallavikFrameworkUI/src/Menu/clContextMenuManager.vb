' Builds WinForms context menus and tool strip items from rows of a "MenuLayout" DataTable, and
' wires each item to its owner. CreateStrip and CreateItems look up a layout's rows in ID order.
' Each row goes through priCreateSingleItem, then priCreateSingleToolStripItem and a type-specific
' creator, and an AppendLayout value pulls in another layout recursively. The built-in table is
' cached in the application's LocaleDataSet, and a per-name table is built on demand; the only
' layout it fills is "Screen.AllScreens", with one row per monitor. The priGetDefault* factories
' make the click, opening and change handlers that forward to the owner's interfaces
' (ISupportContextMenuClick, ISupportsEdit, DockContent). EnableEditCommands and
' EnableDockCommands refresh item state each time a menu opens.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.Bars

Namespace Menu

	''' <summary>
	''' Classe base per la gestione dei singoli formati
	''' </summary>
	''' <remarks></remarks>
	Public Class clContextMenuManager

#Region " Costanti "

		''' <summary>
		''' Name of the cached layout table in BaseApp.Current.LocaleDataSet; it is also passed as
		''' the log category when item creation fails.
		''' </summary>
		Public Const MENU_LAYOUT_TABLENAME As String = "MenuLayout"

#End Region

#Region " Costruttore "

		''' <summary>
		''' Private and empty so the class cannot be instantiated; every member is Shared.
		''' </summary>
		Private Sub New()
		End Sub

#End Region

#Region " Proprietà "

		''' <summary></summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared ReadOnly Property DefaultImageScalingSize(ByVal shSize As Jallavik.Framework.UI.Icons.enIconSize) As System.Drawing.Size
			Get
				' The enum's numeric value is used as both width and height, so the result is
				' always a square.
				Dim sBase As New System.Drawing.Size(CInt(shSize), CInt(shSize))
				' The only branch is Case Else, so the base size is returned whatever DpiAwareness
				' reports.
				Select Case Jallavik.Framework.App.BaseApp.DpiAwareness
					Case Else
						Return sBase
				End Select
			End Get
		End Property

#End Region

#Region " Creator a partire da MenuLayout "

		''' <summary>
		''' Crea un context menu strip a partire dal nome del layout
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function CreateStrip(ByVal sLayoutName As String) As System.Windows.Forms.ContextMenuStrip

			Return CreateStrip(sLayoutName, Nothing, Nothing)

		End Function

		''' <summary>
		''' Crea un context menu strip a partire dal nome del layout associando un delegate agli handler dei click degli items DEFAULT
		''' </summary>
		''' <param name="sLayoutName"></param>
		''' <param name="del"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function CreateStrip(ByVal sLayoutName As String, ByVal del As EventHandler) As System.Windows.Forms.ContextMenuStrip

			Return CreateStrip(sLayoutName, del, Nothing)

		End Function

		''' <summary>
		''' Crea un context menu strip a partire dal nome del layout associando un delegate agli handler dei click degli items DEFAULT
		''' </summary>
		''' <param name="sLayoutName"></param>
		''' <param name="del"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function CreateStrip(ByVal sLayoutName As String, _
										   ByVal del As EventHandler, ByVal objOwner As Object) As System.Windows.Forms.ContextMenuStrip

			' Returns Nothing rather than an empty strip when the layout yields no items, so
			' callers must check the result before assigning it as a context menu.
			Dim objStrip As System.Windows.Forms.ContextMenuStrip = Nothing
			Dim objItems() As ToolStripItem = CreateItems(sLayoutName, del, objOwner)

			If objItems IsNot Nothing AndAlso _
			   objItems.Length > 0 Then

				Dim delHanlder As CancelEventHandler = Nothing

				objStrip = New ContextMenuStrip
				' The strip is named after the layout, which lets handlers and later lookups tell
				' which layout produced it.
				objStrip.Name = sLayoutName
				objStrip.Items.AddRange(objItems)

				' The match is case-sensitive and "EDIT" is tested first, so a layout name holding
				' both words gets only the edit refresh handler.
				If sLayoutName.Contains("EDIT") Then
					delHanlder = priGetDefaultEditOpeningCancelEventHandler(objItems, objOwner)
				ElseIf sLayoutName.Contains("DOCK") AndAlso _
					   objOwner IsNot Nothing AndAlso _
					   TypeOf objOwner Is DockContent Then
					' The dock refresh handler needs the owner as a DockContent; for any other
					' owner no Opening handler is attached.
					delHanlder = priGetDefaultDockOpeningCancelEventHandler(objItems, CType(objOwner, DockContent))
				End If

				If delHanlder IsNot Nothing Then
					' The handler captures this objItems array, so on each Opening it refreshes
					' only the top-level items built here, not items added to the strip later.
					AddHandler objStrip.Opening, delHanlder
				End If

			End If

			Return objStrip

		End Function

		''' <summary>
		''' Crea una collezione di ToolStripItem a partire dal nome del layout
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function CreateItems(ByVal sLayoutName As String) As System.Windows.Forms.ToolStripItem()

			Return CreateItems(sLayoutName, Nothing, Nothing)

		End Function

		''' <summary>
		''' Crea una collezione di ToolStripItem a partire dal nome del layout associando un delegate agli handler dei click degli items DEFAULT
		''' </summary>
		''' <param name="sLayoutName"></param>
		''' <param name="del"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function CreateItems(ByVal sLayoutName As String, _
										   ByVal del As EventHandler) As System.Windows.Forms.ToolStripItem()

			Return CreateItems(sLayoutName, del, Nothing)

		End Function

		''' <summary>
		''' Crea una collezione di ToolStripItem a partire dal nome del layout associando un delegate agli handler dei click degli items DEFAULT
		''' </summary>
		''' <param name="sLayoutName"></param>
		''' <param name="del"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function CreateItems(ByVal sLayoutName As String, _
										   ByVal del As EventHandler, ByVal objOwner As Object) As System.Windows.Forms.ToolStripItem()

			' Collects one ToolStripItem per layout row, in ascending ID order, expanding
			' AppendLayout references recursively. Returns Nothing when no row yields an item or
			' when any step throws; the exception is logged.
			Dim objItems() As ToolStripItem = Nothing

			Try

				Dim colItems As List(Of ToolStripItem) = Nothing

				' The built-in table is searched first; it is created empty and cached on first
				' use, so a missing definition falls through to the per-name lookup below.
				Dim dtbLayout As DataTable = priGetMenuLayoutTable()

				Dim rowList() As DataRow = dtbLayout.Select(String.Format(" Layout = '{0}' ", sLayoutName), " ID ASC ")

				' With no built-in rows, a table named after the layout is built. Only
				' "Screen.AllScreens" gets rows that way, so any other name ends with zero rows
				' and a Nothing result.
				If rowList.Length = 0 Then

					'-------------------------------------------------------------------
					'Se non esiste una definizione build-in cerco nella personalizzazione DB
					dtbLayout = priGetMenuLayoutTable(sLayoutName)
					rowList = dtbLayout.Select(String.Format(" Layout = '{0}' ", sLayoutName), " ID ASC ")
				End If

				' Rows are already sorted by the " ID ASC " argument of Select, so the ID column
				' sets the order of items in the menu.
				For Each rowLayout As System.Data.DataRow In rowList

					Dim objSingleItem As System.Windows.Forms.ToolStripItem = priCreateSingleItem(rowLayout, del, objOwner)

					' Read via ToString on the raw column so any non-null value becomes text
					' before the prefix test.
					Dim sAppendLayout As String = If(rowLayout.IsNull("AppendLayout"), String.Empty, rowLayout("AppendLayout").ToString)
					' AppendLayout values starting with "DEBUG" are dropped here, so the row is
					' handled as though it referenced nothing.
					If sAppendLayout.StartsWith("DEBUG") Then sAppendLayout = String.Empty

					' Blocks only a direct self-reference: layout A appending A stops here, but A
					' appending B appending A would still recurse.
					If Not String.IsNullOrEmpty(sAppendLayout) AndAlso _
					   sAppendLayout <> sLayoutName Then

						'-----------------------------------------------------------------------------------
						'----- Nel caso in cui si tratti di una Combobox inserisce il Layout
						'-----------------------------------------------------------------------------------
						If TypeOf objSingleItem Is System.Windows.Forms.ToolStripComboBox Then

							' A combo box does not embed the appended layout as items; it binds to
							' that layout's rows instead.
							Dim oTSCB As System.Windows.Forms.ToolStripComboBox = CType(objSingleItem, System.Windows.Forms.ToolStripComboBox)

							Dim objBindingSource As New BindingSource()
							' Binds to the same table the parent rows came from, so the appended
							' layout must sit in that table (the built-in one or the per-name
							' one).
							objBindingSource.DataSource = dtbLayout
							' Filtering and sorting through a BindingSource leaves the shared
							' DataTable unchanged while the combo shows only the appended layout's
							' rows in ID order.
							objBindingSource.Filter = String.Format(" Layout = '{0}' ", sAppendLayout)
							objBindingSource.Sort = " ID ASC "

							'-----------------------------------------------------------------------------------
							'----- Popola il datasource della combobox
							'-----------------------------------------------------------------------------------
							oTSCB.ComboBox.DisplayMember = "Text"
							' Each entry shows the row's Text, and its value is the row's Name.
							oTSCB.ComboBox.ValueMember = "Name"
							oTSCB.ComboBox.DataSource = objBindingSource

						Else

							' Recursive call with the same delegate and owner, so nested items get
							' the same default wiring as top-level ones.
							Dim objAppend() As ToolStripItem = CreateItems(sAppendLayout, del, objOwner)

							If objAppend IsNot Nothing AndAlso _
							   objAppend.Length > 0 Then

								Dim boAddToMainCollection As Boolean = True

								' When the row's own item can drop down, such as a menu item,
								' split button or drop-down button, the appended items become its
								' submenu.
								If objSingleItem IsNot Nothing AndAlso _
								   TypeOf objSingleItem Is ToolStripDropDownItem Then

									Dim tsDropDown As ToolStripDropDownItem = CType(objSingleItem, ToolStripDropDownItem)
									Dim delHanlder As EventHandler = Nothing

									' The items are moved into the submenu and kept out of the
									' top-level list.
									tsDropDown.DropDown.Items.AddRange(objAppend)
									boAddToMainCollection = False

									' As in CreateStrip, the layout name picks the refresh
									' handler, but this one fires on DropDownOpening and refreshes
									' only the submenu's items.
									If sAppendLayout.Contains("EDIT") Then
										delHanlder = priGetDefaultEditOpeningEventHandler(objAppend, objOwner)
									ElseIf sAppendLayout.Contains("DOCK") AndAlso _
										   objOwner IsNot Nothing AndAlso _
										   TypeOf objOwner Is DockContent Then
										delHanlder = priGetDefaultDockOpeningEventHandler(objAppend, CType(objOwner, DockContent))
									End If

									If delHanlder IsNot Nothing Then
										AddHandler tsDropDown.DropDownOpening, delHanlder
									End If

								End If

								' When the row's item cannot host a drop-down, or is Nothing, the
								' appended items go inline. For example, a row with no Type, no
								' Text and AppendLayout "X" produces no item of its own, so X's
								' items are spliced into the parent list at that position.
								If boAddToMainCollection Then
									If colItems Is Nothing Then
										colItems = New List(Of ToolStripItem)(objAppend)
									Else
										colItems.AddRange(objAppend)
									End If
								End If

							End If

						End If

					End If

					' The row's own item is added after any inlined appended items, so for a
					' non-drop-down row the appended items come before it.
					If objSingleItem IsNot Nothing Then
						If colItems Is Nothing Then
							colItems = New List(Of ToolStripItem) From {objSingleItem}
						Else
							colItems.Add(objSingleItem)
						End If
					End If

				Next

				' The array stays Nothing when no row produced an item, and callers test for that
				' rather than for an empty array.
				If colItems IsNot Nothing Then
					objItems = colItems.ToArray
				End If

			Catch ex As Exception

				' Any failure while building discards all items built so far, so the caller gets
				' Nothing, never a partial list.
				objItems = Nothing

				Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

			End Try

			Return objItems

		End Function

		''' <summary>
		''' Sets Visible and Enabled on edit items from the consumer's current state, using each
		''' item's numeric Tag as an enMenuIndex. Returns True when at least one item carries a
		''' numeric Tag, and False when none does or when the update throws.
		''' </summary>
		Public Shared Function EnableEditCommands(ByVal items() As ToolStripItem, _
												  ByVal cConsumer As ISupportsEdit) As Boolean

			Dim boHasCommands As Boolean = False

			Try

				For Each vi As ToolStripItem In items
					' Items with no Tag or a non-numeric Tag, such as plain separators, are
					' skipped and leave the result unchanged.
					If vi.Tag IsNot Nothing AndAlso _
					   IsNumeric(vi.Tag) Then

						Select Case CType(vi.Tag, enMenuIndex)
							Case enMenuIndex.Undo
								vi.Visible = cConsumer.UndoVisible
								vi.Enabled = cConsumer.CanUndo

							Case enMenuIndex.Redo
								vi.Visible = cConsumer.RedoVisible
								vi.Enabled = cConsumer.CanRedo

							Case enMenuIndex.Divider1
								' The divider after Undo/Redo is shown only when at least one of
								' them is visible, so the menu never opens with a leading
								' separator.
								vi.Visible = cConsumer.UndoVisible Or cConsumer.RedoVisible

							Case enMenuIndex.Cut
								vi.Enabled = cConsumer.CanCut

							Case enMenuIndex.Copy
								vi.Enabled = cConsumer.CanCopy

							Case enMenuIndex.Paste
								vi.Enabled = cConsumer.CanPaste

							Case enMenuIndex.Delete
								vi.Enabled = cConsumer.CanDelete

							Case enMenuIndex.SelectAll
								vi.Enabled = cConsumer.CanSelectAll

							Case enMenuIndex.Properties
								vi.Enabled = cConsumer.CanShowProperties

						End Select

						' Set for any numeric tag, even one with no matching Case, so the result
						' means only that the list holds tagged items.
						boHasCommands = True

					End If
				Next

			Catch ex As Exception

				' An exception from the consumer stops the loop; items already processed keep
				' their new state.
				boHasCommands = False

			End Try

			Return boHasCommands

		End Function

		''' <summary>
		''' Refreshes dock-position menu items against a DockContent. An item is enabled only when
		''' the content's DockAreas allows its side. Among enabled items, the ones matching the
		''' current state are checked and then disabled, so the user can choose only a different
		''' position.
		''' </summary>
		Public Shared Function EnableDockCommands(ByVal items() As ToolStripItem, _
												  ByVal cConsumer As DockContent) As Boolean

			Dim boAllOK As Boolean = True

			Try

				For Each vi As ToolStripItem In items
					If TypeOf vi Is ToolStripMenuItem AndAlso _
					   vi.Tag IsNot Nothing AndAlso IsNumeric(vi.Tag) Then

						Dim vmi As ToolStripMenuItem = CType(vi, ToolStripMenuItem)
						' The numeric Tag is read as a DockState. Non-numeric tags such as "Close"
						' or a Screen are left alone here.
						Dim vtag As DockState = CType(vi.Tag, DockState)
						Dim visCurrentState = cConsumer.DockState
						Dim visCurrentArea As DockAreas = cConsumer.DockAreas

						' An auto-hide tag is judged by the same DockAreas flag as its pinned
						' side, because DockAreas has no separate auto-hide flags.
						Select Case vtag
							Case DockState.Float
								vmi.Enabled = visCurrentArea.HasFlag(DockAreas.Float)
							Case DockState.DockTop, DockState.DockTopAutoHide
								vmi.Enabled = visCurrentArea.HasFlag(DockAreas.DockTop)
							Case DockState.DockBottom, DockState.DockBottomAutoHide
								vmi.Enabled = visCurrentArea.HasFlag(DockAreas.DockBottom)
							Case DockState.DockLeft, DockState.DockLeftAutoHide
								vmi.Enabled = visCurrentArea.HasFlag(DockAreas.DockLeft)
							Case DockState.DockRight, DockState.DockRightAutoHide
								vmi.Enabled = visCurrentArea.HasFlag(DockAreas.DockRight)
							Case DockState.Document
								vmi.Enabled = visCurrentArea.HasFlag(DockAreas.Document)
						End Select


						' Items already disabled by DockAreas are never checked, so they do not
						' take part in the current-state marking below.
						If vmi.Enabled Then
							vmi.Checked = False

							Select Case visCurrentState
								Case DockState.DockTopAutoHide, DockState.DockLeftAutoHide, _
									 DockState.DockBottomAutoHide, DockState.DockRightAutoHide

									' These range tests depend on DockState's declared order.
									' While the content is auto-hidden on any side, every enabled
									' auto-hide item in the DockTopAutoHide–DockRightAutoHide
									' range is checked.
									vmi.Checked = If(vtag >= DockState.DockTopAutoHide And vtag <= DockState.DockRightAutoHide, True, False)

								Case DockState.DockTop, DockState.DockLeft, _
									 DockState.DockBottom, DockState.DockRight

									' Likewise, docked on any side: content docked left also
									' checks DockTop, DockBottom and DockRight when enabled,
									' because the click handler for that range only restores
									' docking and does not choose a side.
									vmi.Checked = If(vtag >= DockState.DockTop And vtag <= DockState.DockRight, True, False)

								Case Else
									' For Float, Document and any other state, only the item whose
									' tag equals the state is checked. For example, floating
									' content checks and disables the Float item.
									vmi.Checked = If(vtag = visCurrentState, True, False)
							End Select

							' A checked item is disabled, so choosing the current state again is
							' not offered.
							vmi.Enabled = Not vmi.Checked
						End If


					End If
				Next

			Catch ex As Exception

				boAllOK = False

			End Try

			Return boAllOK

		End Function

#End Region

#Region " Creator SINGOLO a partire da MenuLayout "

		''' <summary>
		''' Returns the shared built-in layout table. On first use it creates an empty table with
		''' the full schema and adds it to LocaleDataSet, so later calls reuse that same instance.
		''' </summary>
		Private Shared Function priGetMenuLayoutTable() As System.Data.DataTable

			Dim tblLayout As DataTable = Nothing

			'-------------------------------------------------------------------
			'Impostazione predefinita
			If Jallavik.Framework.App.BaseApp.Current.LocaleDataSet.Tables.Contains(MENU_LAYOUT_TABLENAME) Then

				' The cached instance is returned itself, so rows added to it by other code show
				' up in later menu builds.
				tblLayout = Jallavik.Framework.App.BaseApp.Current.LocaleDataSet.Tables(MENU_LAYOUT_TABLENAME)

			Else

				' Passing the constant as the name hits the Case Else branch of the builder, so
				' the cached table starts with the schema and no rows.
				tblLayout = priGetMenuLayoutTable(MENU_LAYOUT_TABLENAME)
				Jallavik.Framework.App.BaseApp.Current.LocaleDataSet.Tables.Add(tblLayout)

			End If

			Return tblLayout

		End Function

		''' <summary>
		''' Creates a layout table named sTableName with the column schema every creator reads from.
		''' It adds rows only for the dynamic "Screen.AllScreens" layout. Returns Nothing after
		''' logging if construction fails, which makes the Select in CreateItems throw and that call
		''' return Nothing.
		''' </summary>
		Private Shared Function priGetMenuLayoutTable(ByVal sTableName As String) As System.Data.DataTable

			Dim tblLayout As DataTable = Nothing

			Try

				tblLayout = New DataTable(sTableName)

				Dim col1 As DataColumn = New DataColumn("ID", GetType(System.Int32))
				col1.AllowDBNull = False
				' Unique and non-null, so each ID appears once and can serve as the sort key and
				' primary key.
				col1.Unique = True
				tblLayout.Columns.Add(col1)

				Dim col2 As DataColumn = tblLayout.Columns.Add("Layout", GetType(System.String))
				col2.AllowDBNull = False

				tblLayout.Columns.Add("Type", GetType(System.String))

				Dim col4 As DataColumn = tblLayout.Columns.Add("Name", GetType(System.String))
				col4.AllowDBNull = False

				tblLayout.Columns.Add("AppendLayout", GetType(System.String))

				tblLayout.Columns.Add("Text", GetType(System.String))


				tblLayout.Columns.Add("ImageLibraryKey", GetType(System.String))
				' For text boxes, combo boxes and control hosts this column holds a width in
				' pixels, or with "Percentuage" in the type a percentage, rather than an icon
				' size.
				tblLayout.Columns.Add("ImageLibrarySize", GetType(System.UInt16))

				Dim col7 As DataColumn = tblLayout.Columns.Add("Visible", GetType(System.Boolean))
				' Defaults apply to rows added without a value: items start visible, enabled,
				' unchecked and without CheckOnClick. Creators cast these columns directly and
				' have no null check.
				col7.DefaultValue = True
				Dim col8 As DataColumn = tblLayout.Columns.Add("Enabled", GetType(System.Boolean))
				col8.DefaultValue = True
				Dim col9 As DataColumn = tblLayout.Columns.Add("Checked", GetType(System.Boolean))
				col9.DefaultValue = False
				Dim col10 As DataColumn = tblLayout.Columns.Add("CheckOnClick", GetType(System.Boolean))
				col10.DefaultValue = False

				tblLayout.Columns.Add("ToolTipText", GetType(System.String))

				' Typed as Object so a row can carry a number (enMenuIndex or DockState), a string
				' command such as "Close", or a live object such as a Screen.
				tblLayout.Columns.Add("Tag", GetType(Object))

				tblLayout.Columns.Add("CheckGroupName", GetType(System.String))

				Dim col16 As DataColumn = tblLayout.Columns.Add("ShortcutKeys", GetType(System.Windows.Forms.Keys))
				col16.DefaultValue = Keys.None

				Dim col17 As DataColumn = tblLayout.Columns.Add("MergeAction", GetType(System.Windows.Forms.MergeAction))
				' The column default is MatchOnly, but priCreateSingleItem treats a null value as
				' Append, which leaves the item's merge settings untouched.
				col17.DefaultValue = MergeAction.MatchOnly

				Dim col18 As DataColumn = tblLayout.Columns.Add("MergeIndex", GetType(System.Int32))
				col18.DefaultValue = 0

				' Setting ID as the primary key makes the table reject a second row with the same
				' ID.
				tblLayout.PrimaryKey = New DataColumn() {col1}

				Select Case sTableName
					Case "Screen.AllScreens"

						Dim objScreen As Screen
						For idx As Integer = 0 To Screen.AllScreens.Length - 1

							objScreen = Screen.AllScreens(idx)
							' Values follow the column order above. For two monitors this adds IDs
							' 0 and 1 named "mnuScreen0" and "mnuScreen1", with text such as
							' "Schermo 1 (1920x1080)". The Screen object goes in Tag, and the
							' "ToolStripMenuItemDock" type makes a click float the owner on that
							' screen's working area.
							tblLayout.Rows.Add(idx, sTableName, "ToolStripMenuItemDock", String.Format("mnuScreen{0}", idx), String.Empty, _
											   Jallavik.Framework.App.BaseApp.GetStringFormat("Schermo {0} ({1}x{2})", idx + 1, objScreen.Bounds.Width, objScreen.Bounds.Height), _
											   "mnuWindowSessionScreen", CInt(Icons.enIconSize.Size16x16), True, True, False, False, _
											   Jallavik.Framework.App.BaseApp.GetStringFormat("Mostra su schermo {0}", idx + 1), _
											   objScreen, _
											   String.Empty, _
											   Keys.None, _
											   MergeAction.MatchOnly, _
											   0)

						Next

					' Any other name gets the schema with no rows.
					Case Else
						'Nothing to do
				End Select

			Catch ex As Exception
				' The partly built table is discarded so callers never get a table with an
				' incomplete schema.
				tblLayout = Nothing

				Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

			End Try

			Return tblLayout

		End Function

		''' <summary>
		''' Turns one layout row into an item. It works out a default type, delegates construction,
		''' then applies common properties, tooltip logging, CheckGroupName behaviour and merge
		''' settings. Returns Nothing when the row yields no type or when anything throws; the
		''' exception is logged under the layout table name.
		''' </summary>
		Private Shared Function priCreateSingleItem(ByVal rowLayout As System.Data.DataRow, _
													ByVal delTarget As EventHandler, _
													ByVal objOwner As Object) As System.Windows.Forms.ToolStripItem

			Dim objItem As ToolStripItem = Nothing

			Try

				' Trimmed so padding in the data does not break the substring tests in
				' priCreateSingleToolStripItem.
				Dim sType As String = If(rowLayout.IsNull("Type"), String.Empty, rowLayout.Field(Of String)("Type").Trim)
				Dim sText As String = If(rowLayout.IsNull("Text"), String.Empty, rowLayout.Field(Of String)("Text"))
				Dim sAppendLayout As String = If(rowLayout.IsNull("AppendLayout"), String.Empty, rowLayout.Field(Of String)("AppendLayout"))

				' Type inference for rows with no Type: Text present gives a menu item; no Text
				' and no AppendLayout gives a separator; no Text with AppendLayout leaves the type
				' empty, so no item is made and CreateItems inlines the appended layout.
				If String.IsNullOrEmpty(sType) Then

					If Not String.IsNullOrEmpty(sText) Then
						sType = "ToolStripMenuItem"
					ElseIf String.IsNullOrEmpty(sAppendLayout) Then
						sType = "ToolStripSeparator"
					End If

				End If

				objItem = priCreateSingleToolStripItem(rowLayout, delTarget, objOwner, sType)

				If objItem IsNot Nothing Then

					' The column check lets rows from tables lacking CheckGroupName still work; a
					' missing column or null value means no group behaviour.
					Dim sCheckGroupName As String = If(rowLayout.Table.Columns.Contains("CheckGroupName") AndAlso
													   Not rowLayout.IsNull("CheckGroupName"),
													   rowLayout.Field(Of String)("CheckGroupName").Trim,
													   String.Empty)

					' A null MergeAction counts as Append, the value that skips the merge settings
					' block at the end.
					Dim enMergeAction As MergeAction = CType(If(rowLayout.IsNull("MergeAction"), MergeAction.Append, rowLayout("MergeAction")), MergeAction)

					'-------------------------------------------------------------------
					'Proprietà comuni
					objItem.Enabled = CType(rowLayout("Enabled"), Boolean)
					' Cast without a null check; the column defaults normally ensure a value.
					objItem.Visible = CType(rowLayout("Visible"), Boolean)

					If Not rowLayout.IsNull("ToolTipText") Then
						Dim sToolTip As String = rowLayout.Field(Of String)("ToolTipText")
						objItem.ToolTipText = sToolTip

						' While the pointer is over an item with an explicit tooltip, the tooltip
						' text is written to the logger's "Indicate" channel and cleared on
						' MouseLeave, which acts as a status-line hint.
						AddHandler objItem.MouseEnter, Sub(sender As Object, e As EventArgs)
														   Jallavik.Framework.App.BaseApp.Current.GlobalLogger.AppendLine("Indicate", enGlobalLoggerSeverity.Info, objItem.ToolTipText)
													   End Sub
						AddHandler objItem.MouseLeave, Sub(sender As Object, e As EventArgs)
														   Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Clear("Indicate")
													   End Sub

					Else
						' Without an explicit tooltip the item's text is used with every "&"
						' removed, so "&Copia" shows as "Copia".
						objItem.ToolTipText = sText.Replace("&", String.Empty)
					End If

					'-------------------------------------------------------------------
					'Proprietà solo per cbMenuItems
					If Not String.IsNullOrEmpty(sCheckGroupName) Then

						' The group name is looked up as a public property of the owner by
						' reflection. With no owner, or no such property, the item falls back to
						' static check behaviour.
						Dim objType As System.Type = If(objOwner Is Nothing, Nothing, objOwner.GetType)
						Dim mbrProperty As System.Reflection.PropertyInfo = Nothing

						Try
							If objType IsNot Nothing Then
								mbrProperty = objType.GetProperty(sCheckGroupName)
							End If
						Catch ex As Exception
							mbrProperty = Nothing
							Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(MENU_LAYOUT_TABLENAME, ex)
						End Try

						' Static group: after a click leaves this item checked, it unchecks the
						' other CheckOnClick items under the same parent that are checked and
						' enabled. Items whose Name starts with the group name are exempt and stay
						' checked.
						If mbrProperty Is Nothing Then

							'-------------------------------------------------------------------
							'E' solo un pulsante con check statico
							AddHandler objItem.Click, _
								Sub(sender As Object, e As EventArgs)
									If sender IsNot Nothing AndAlso _
									   TypeOf sender Is ToolStripMenuItem Then

										Dim tsmiSender As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

										' A click that unchecks the item changes nothing else, and
										' top-level items (no OwnerItem) have no siblings to
										' clear.
										If tsmiSender.Checked AndAlso _
										   tsmiSender.OwnerItem IsNot Nothing Then

											Dim tsdiParent As ToolStripItemCollection = Nothing

											' Only menu items and drop-down buttons are looked at
											' as parents; under any other owner the click changes
											' no other item.
											If TypeOf tsmiSender.OwnerItem Is ToolStripMenuItem Then
												tsdiParent = CType(tsmiSender.OwnerItem, ToolStripMenuItem).DropDownItems
											ElseIf TypeOf tsmiSender.OwnerItem Is ToolStripDropDownButton Then
												tsdiParent = CType(tsmiSender.OwnerItem, ToolStripDropDownButton).DropDownItems
											End If

											If tsdiParent IsNot Nothing AndAlso _
											   tsdiParent.Count > 0 Then

												For Each tsiChild As ToolStripItem In tsdiParent
													If TypeOf tsiChild Is ToolStripMenuItem Then
														Dim tsmiChild As ToolStripMenuItem = CType(tsiChild, ToolStripMenuItem)

														If tsmiChild.CheckOnClick AndAlso _
														   tsmiChild.Checked AndAlso _
														   tsmiChild.Enabled AndAlso _
														   Not tsmiChild.Name.StartsWith(sCheckGroupName) Then
															tsmiChild.Checked = False
														End If
													End If
												Next

											End If

										End If

									End If
								End Sub

						ElseIf String.IsNullOrEmpty(sAppendLayout) Then
							'-------------------------------------------------------------------
							'E' un pulsante di commutazione a check collegato ad una proprietà
							'dell'owner
							'Il pulsante può essere assimilabile ad una listbox di selezione, 
							'quindi deve avere una risposta al click
							'D'altro canto deve rispondere anche in tutto il resto del ciclo di vita
							'di quel genere di pulsante (soprattutto al check automatico) in attesa
							'della modifica della proprietà
							AddHandler objItem.Click, _
								Sub(sender As Object, e As EventArgs)
									' Property-bound toggle: each click writes the item's Tag to
									' the owner's property. The Tag is read at click time, after
									' priCreateSingleToolStripItem has assigned it.
									If sender IsNot Nothing AndAlso _
									   TypeOf sender Is ToolStripItem Then

										Dim objTag As Object = CType(sender, ToolStripItem).Tag

										' Numeric tags are converted to Integer before SetValue,
										' so the property must accept an Integer or an enum backed
										' by one; other tags are passed as they are.
										If IsNumeric(objTag) Then
											mbrProperty.SetValue(objOwner, CInt(objTag), Nothing)
										Else
											mbrProperty.SetValue(objOwner, objTag, Nothing)
										End If

									End If
								End Sub

						Else
							'-------------------------------------------------------------------
							'E' qualcosa di diverso, generalmente un pulsante che apre un submenu
							'e quindi non può assolutamente essere assimilabile ad una selezione
							'univoca (anche se lo dovesse essere) però in questo caso ha bisogno 
							'di rispondere all'apertura del submenu e di applicare dei check ai
							'suoi outlet.

							If TypeOf objItem Is ToolStripDropDownItem Then

								Dim oDDI As ToolStripDropDownItem = CType(objItem, ToolStripDropDownItem)

								' A submenu bound to the property: each time it opens, it re-reads
								' the owner's property and checks the child whose Tag matches, so
								' the marks follow changes made elsewhere.
								AddHandler oDDI.DropDownOpening, _
									Sub(sender As Object, e As EventArgs)
										Dim tsdiParent As ToolStripItemCollection = oDDI.DropDownItems
										Dim objValue As Object = CType(mbrProperty.GetValue(objOwner, Nothing), Object)

										If tsdiParent IsNot Nothing AndAlso _
										   tsdiParent.Count > 0 Then

											For Each tsiChild As ToolStripItem In tsdiParent
												If TypeOf tsiChild Is ToolStripMenuItem AndAlso _
												   tsiChild.Tag IsNot Nothing Then
													Dim tsmiChild As ToolStripMenuItem = CType(tsiChild, ToolStripMenuItem)

													' A null property value clears every tagged child.
													If objValue Is Nothing Then

														tsmiChild.Checked = False

													Else

														' Comparison is by string. For example, a property
														' value of 2 (or an enum whose value is 2) checks
														' the child whose Tag prints as "2" and unchecks the
														' rest.
														If IsNumeric(objValue) Then
															tsmiChild.Checked = If(CInt(objValue).ToString = tsmiChild.Tag.ToString, True, False)
														Else
															tsmiChild.Checked = If(objValue.ToString = tsmiChild.Tag.ToString, True, False)
														End If

													End If

												End If
											Next

										End If

									End Sub
							End If

						End If

					End If

					'-------------------------------------------------------------------
					'Imposta il MergeAction solo se necessario
					If enMergeAction <> MergeAction.Append Then
						' Reached only for non-Append actions, so MergeIndex is taken from the
						' row, and a null index becomes 0.
						Dim intMergeIndex As Integer = If(enMergeAction = MergeAction.Append OrElse rowLayout.IsNull("MergeIndex"), 0, CType(rowLayout("MergeIndex"), Integer))
						objItem.MergeAction = enMergeAction
						objItem.MergeIndex = intMergeIndex
					End If

				End If

			Catch ex As Exception

				' A failure anywhere in setup drops the item, handlers already attached included,
				' so the row adds nothing to the menu.
				objItem = Nothing

				Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(MENU_LAYOUT_TABLENAME, ex)

			End Try

			Return objItem

		End Function

		''' <summary>
		''' Picks the creator from substrings of sType and copies the row's Tag onto the result. An
		''' empty type returns Nothing, and a type matching no known keyword goes to the
		''' control-host creator.
		''' </summary>
		Private Shared Function priCreateSingleToolStripItem(ByVal rowLayout As System.Data.DataRow, _
															 ByVal delTarget As EventHandler, _
															 ByVal objOwner As Object, _
															 ByVal sType As String) As System.Windows.Forms.ToolStripItem

			Dim vi As ToolStripItem = Nothing
			Dim objTag As Object = Nothing

			Try

				If Not String.IsNullOrEmpty(sType) Then

					' Name has AllowDBNull False, so Field(Of String) is expected to find a value.
					Dim sName As String = rowLayout.Field(Of String)("Name")

					'-----------------------------------------------------------------------------------
					'----- Prende il tag per definire il tipo di bottone da restituire
					'-----------------------------------------------------------------------------------
					objTag = If(rowLayout.IsNull("Tag"), Nothing, rowLayout("Tag"))

					' The order of tests matters: "Separator" is tested before "MenuItem", and
					' Contains is used for MenuItem, so types such as "ToolStripMenuItemDock" or
					' "ToolStripMenuItemEdit" reach the menu-item creator.
					If sType.Contains("Separator") Then
						'-----------------------------------------------------------------------------------
						'----- Creazione di un separator
						'-----------------------------------------------------------------------------------

						vi = New ToolStripSeparator
						vi.Name = sName

					ElseIf sType.Contains("MenuItem") Then
						'-----------------------------------------------------------------------------------
						'----- Creazione di un MenuItem
						'-----------------------------------------------------------------------------------
						vi = priCreateSingleToolStripMenuItem(rowLayout, delTarget, objOwner, sType, sName, objTag)

					ElseIf sType.EndsWith("Button") Then
						'-----------------------------------------------------------------------------------
						'----- Creazione di un Button
						'-----------------------------------------------------------------------------------
						vi = priCreateSingleToolStripButton(rowLayout, delTarget, objOwner, sType, sName, objTag)

					ElseIf sType.EndsWith("Label") Then
						'-----------------------------------------------------------------------------------
						'----- Creazione di una Label
						'-----------------------------------------------------------------------------------
						vi = priCreateSingleToolStripLabel(rowLayout, delTarget, objOwner, sType, sName, objTag)

					ElseIf sType.EndsWith("TextBox") Then
						'-----------------------------------------------------------------------------------
						'----- Creazione di una TextBox
						'-----------------------------------------------------------------------------------
						vi = priCreateSingleToolStripTextBox(rowLayout, delTarget, objOwner, sType, sName, objTag)

					ElseIf sType.EndsWith("ComboBox") Then
						'-----------------------------------------------------------------------------------
						'----- Creazione di una ComboBox
						'-----------------------------------------------------------------------------------
						vi = priCreateSingleToolStripComboBox(rowLayout, delTarget, objOwner, sType, sName, objTag)

					Else
						'-----------------------------------------------------------------------------------
						'----- Creazione di un Controll Host
						'-----------------------------------------------------------------------------------
						vi = priCreateSingleToolStripControlHost(rowLayout, delTarget, objOwner, sType, sName, objTag)

					End If

				End If

			Catch ex As Exception
				vi = Nothing
				Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
			Finally
				' The Tag is set in Finally, after the type creator has built its handlers from
				' objTag. It overwrites any Tag set inside the creators, and a null Tag leaves the
				' item's Tag unset.
				If vi IsNot Nothing AndAlso objTag IsNot Nothing Then
					vi.Tag = objTag
				End If
			End Try

			Return vi

		End Function

		''' <summary>
		''' Builds a menu item in one of three modes taken from the type string. "Edit" binds to an
		''' ISupportsEdit owner. "Dock" binds to a DockContent owner. Anything else is generic: a
		''' click handler, or a submenu opening handler when AppendLayout is set.
		''' </summary>
		Private Shared Function priCreateSingleToolStripMenuItem(ByVal rowLayout As System.Data.DataRow, _
																 ByVal delTarget As EventHandler, _
																 ByVal objOwner As Object, _
																 ByVal sType As String, _
																 ByVal sName As String, _
																 ByVal objTag As Object) As System.Windows.Forms.ToolStripMenuItem

			Dim vi As ToolStripMenuItem = Nothing

			'-----------------------------------------------------------------------------------
			'----- Prende il testo
			'-----------------------------------------------------------------------------------
			Dim sText As String = If(rowLayout.IsNull("Text"), String.Empty, rowLayout.Field(Of String)("Text"))
			'-----------------------------------------------------------------------------------
			'----- Prende lo shortcut
			'-----------------------------------------------------------------------------------
			Dim enSCKey As Keys = CType(If(rowLayout.IsNull("ShortcutKeys"), Keys.None, rowLayout("ShortcutKeys")), Keys)
			'-----------------------------------------------------------------------------------
			'----- Inizializza variabili standard
			'-----------------------------------------------------------------------------------
			Dim imgResource As System.Drawing.Image = Nothing
			' A type containing "Async" leaves the generic item without an owner click handler;
			' see priGetDefaultClickEventHandler.
			Dim boAsync As Boolean = sType.Contains("Async")

			If Not rowLayout.IsNull("ImageLibraryKey") AndAlso Not rowLayout.IsNull("ImageLibrarySize") Then

				' The stored UInt16 is read as an enIconSize, so the column must hold one of that
				' enum's values for the image lookup to match.
				Dim enResourceLibrarySize As Icons.enIconSize = CType(rowLayout("ImageLibrarySize"), UInt16)
				Dim sKey As String = rowLayout.Field(Of String)("ImageLibraryKey")

				imgResource = Icons.absIconManager.Current.GetSingleResourceImage(sKey, enResourceLibrarySize, False)

			End If

			If sType.Contains("Edit") Then
				'-----------------------------------------------------------------------------------
				'----- Standard Edit
				'-----------------------------------------------------------------------------------

				Dim delEdit As EventHandler = priGetDefaultEditClickEventHandler(objTag, objOwner)

				If imgResource Is Nothing Then
					' Edit items fall back to a stock picture chosen by the Tag as enMenuIndex;
					' this cast needs a Tag that can be converted to that enum.
					imgResource = clEditMenuManager.EditPictureSize16(CType(objTag, enMenuIndex))
				End If

				vi = New ToolStripMenuItem(sText, _
										   imgResource, _
										   If(delEdit Is Nothing, delTarget, delEdit), _
										   sName)

			ElseIf sType.Contains("Dock") Then
				'-----------------------------------------------------------------------------------
				'----- Dock Stuff
				'-----------------------------------------------------------------------------------

				Dim delDockCommands As EventHandler = Nothing

				' Dock actions need the owner as a DockContent; otherwise the item falls back to
				' the caller's delegate.
				If objOwner IsNot Nothing AndAlso TypeOf objOwner Is DockContent Then
					delDockCommands = priGetDefaultDockClickEventHandler(objTag, CType(objOwner, DockContent))
				End If

				vi = New ToolStripMenuItem(sText, _
										   imgResource, _
										   If(delDockCommands Is Nothing, delTarget, delDockCommands), _
										   sName)

			Else
				'-----------------------------------------------------------------------------------
				'----- Generico
				'----- Ammette layout di append esso stesso
				'-----------------------------------------------------------------------------------

				Dim sAppendLayout As String = If(rowLayout.IsNull("AppendLayout"), String.Empty, rowLayout.Field(Of String)("AppendLayout").ToString)
				' A generic item that opens a submenu gets no click handler, and one without a
				' submenu gets no opening handler, so the owner receives either a command or an
				' opening notice, not both.
				Dim delClicled As EventHandler = If(String.IsNullOrEmpty(sAppendLayout), priGetDefaultClickEventHandler(delTarget, objOwner, boAsync), Nothing)
				Dim delOpening As EventHandler = If(String.IsNullOrEmpty(sAppendLayout), Nothing, priGetDefaultOpeningEventHandler(objOwner))

				vi = New ToolStripMenuItem(sText, _
										   imgResource, _
										   delClicled, _
										   sName)

				' Only generic items take Checked and CheckOnClick from the row; Edit and Dock
				' items keep their state from the refresh handlers.
				DirectCast(vi, ToolStripMenuItem).Checked = CType(rowLayout("Checked"), Boolean)
				DirectCast(vi, ToolStripMenuItem).CheckOnClick = CType(rowLayout("CheckOnClick"), Boolean)

				If delOpening IsNot Nothing Then
					AddHandler DirectCast(vi, ToolStripMenuItem).DropDownOpening, delOpening
				End If

			End If

			If vi IsNot Nothing Then

				' Images are drawn at their own size, not scaled to the strip's ImageScalingSize.
				vi.ImageScaling = ToolStripItemImageScaling.None
				' A row shortcut is applied only when the new item has none, and Keys.None in the
				' row leaves it unset.
				If enSCKey <> Keys.None AndAlso _
				   vi.ShortcutKeys = Keys.None Then
					vi.ShortcutKeys = enSCKey
				End If

			End If

			Return vi
		End Function

		''' <summary>
		''' Builds a split, drop-down or plain button. A 16x16 library icon puts the image beside
		''' the text; any other size, or no image, keeps it above. A type containing "Right" aligns
		''' the button to the far end of the strip.
		''' </summary>
		Private Shared Function priCreateSingleToolStripButton(ByVal rowLayout As System.Data.DataRow, _
															   ByVal delTarget As EventHandler, _
															   ByVal objOwner As Object, _
															   ByVal sType As String, _
															   ByVal sName As String, _
															   ByVal objTag As Object) As System.Windows.Forms.ToolStripItem

			Dim vi As ToolStripItem = Nothing

			Dim eImageRelation As TextImageRelation = TextImageRelation.ImageAboveText

			'-----------------------------------------------------------------------------------
			'----- Prende il testo
			'-----------------------------------------------------------------------------------
			Dim sText As String = If(rowLayout.IsNull("Text"), String.Empty, rowLayout("Text").ToString)

			Dim imgResource As System.Drawing.Image = Nothing
			Dim boAsync As Boolean = sType.Contains("Async")

			'-----------------------------------------------------------------------------------
			'----- Assegna l'immagine al pulsante
			'-----------------------------------------------------------------------------------
			If Not rowLayout.IsNull("ImageLibraryKey") AndAlso Not rowLayout.IsNull("ImageLibrarySize") Then

				Dim enImageLibrarySize As Icons.enIconSize = CType(rowLayout("ImageLibrarySize"), UInt16)
				Dim sKey As String = CType(rowLayout("ImageLibraryKey"), String)

				' The test compares against the 16x16 enum value, so any larger icon stacks the
				' image over the text.
				eImageRelation = If(enImageLibrarySize = Icons.enIconSize.Size16x16, _
									TextImageRelation.ImageBeforeText, _
									TextImageRelation.ImageAboveText)

				imgResource = Icons.absIconManager.Current.GetSingleResourceImage(sKey, enImageLibrarySize, False)

			End If

			If sType.Contains("Split") Then
				'-----------------------------------------------------------------------------------
				'----- Creazione di un Button Split
				'-----------------------------------------------------------------------------------

				Dim delClicled As EventHandler = priGetDefaultClickEventHandler(delTarget, objOwner, boAsync)
				Dim delOpening As EventHandler = priGetDefaultOpeningEventHandler(objOwner)

				Dim sAppendLayout As String = If(rowLayout.IsNull("AppendLayout"), String.Empty, rowLayout("AppendLayout").ToString)

				vi = New ToolStripSplitButton(sText, imgResource)

				Dim tssb As ToolStripSplitButton = CType(vi, ToolStripSplitButton)
				tssb.Name = sName
				' Doubles whatever default arrow width the control starts with, making the
				' drop-down part an easier target.
				tssb.DropDownButtonWidth = tssb.DropDownButtonWidth * 2

				If delClicled IsNot Nothing Then
					AddHandler tssb.ButtonClick, delClicled
				End If

				If delOpening IsNot Nothing Then
					AddHandler tssb.DropDownOpening, delOpening
				End If

			ElseIf sType.Contains("DropDown") Then
				'-----------------------------------------------------------------------------------
				'----- Creazione di un Button DropDown
				'-----------------------------------------------------------------------------------

				Dim delOpening As EventHandler = priGetDefaultOpeningEventHandler(objOwner)
				Dim sAppendLayout As String = If(rowLayout.IsNull("AppendLayout"), String.Empty, rowLayout("AppendLayout").ToString)

				' A drop-down button has no click handler of its own; only its opening notice
				' reaches the owner.
				vi = New ToolStripDropDownButton(sText, imgResource, Nothing, sName)

				If delOpening IsNot Nothing Then
					AddHandler DirectCast(vi, ToolStripDropDownItem).DropDownOpening, delOpening
				End If

			Else
				'-----------------------------------------------------------------------------------
				'----- Creazione di un Button semplice
				'-----------------------------------------------------------------------------------

				Dim delClicled As EventHandler = priGetDefaultClickEventHandler(delTarget, objOwner, boAsync)

				vi = New ToolStripButton(sText, imgResource, delClicled, sName)
				' Plain buttons, like generic menu items, take Checked and CheckOnClick from the
				' row.
				DirectCast(vi, ToolStripButton).Checked = CType(rowLayout("Checked"), Boolean)
				DirectCast(vi, ToolStripButton).CheckOnClick = CType(rowLayout("CheckOnClick"), Boolean)

			End If

			If vi IsNot Nothing Then

				If sType.Contains("Right") Then
					vi.Alignment = ToolStripItemAlignment.Right
				End If

				vi.TextImageRelation = eImageRelation

			End If

			Return vi

		End Function

		''' <summary>
		''' Builds a non-clickable label with the same image lookup and image placement rule as
		''' buttons; delTarget, objOwner and objTag are not used.
		''' </summary>
		Private Shared Function priCreateSingleToolStripLabel(ByVal rowLayout As System.Data.DataRow, _
															  ByVal delTarget As EventHandler, _
															  ByVal objOwner As Object, _
															  ByVal sType As String, _
															  ByVal sName As String, _
															  ByVal objTag As Object) As System.Windows.Forms.ToolStripLabel

			Dim vi As ToolStripLabel = Nothing

			Dim eImageRelation As TextImageRelation = TextImageRelation.ImageAboveText

			'-----------------------------------------------------------------------------------
			'----- Prende il testo
			'-----------------------------------------------------------------------------------
			Dim sText As String = If(rowLayout.IsNull("Text"), String.Empty, rowLayout("Text").ToString)

			'-----------------------------------------------------------------------------------
			'----- Assegna l'immagine al pulsante
			'-----------------------------------------------------------------------------------
			Dim imgResource As System.Drawing.Image = Nothing

			If Not rowLayout.IsNull("ImageLibraryKey") AndAlso Not rowLayout.IsNull("ImageLibrarySize") Then

				Dim enImageLibrarySize As Icons.enIconSize = CType(rowLayout("ImageLibrarySize"), UInt16)
				Dim sKey As String = CType(rowLayout("ImageLibraryKey"), String)

				eImageRelation = If(enImageLibrarySize = Icons.enIconSize.Size16x16, _
									TextImageRelation.ImageBeforeText, _
									TextImageRelation.ImageAboveText)

				imgResource = Icons.absIconManager.Current.GetSingleResourceImage(sKey, enImageLibrarySize, False)

			End If

			' The False argument turns off link behaviour, and the Nothing argument leaves the
			' label with no click handler.
			vi = New ToolStripLabel(sText, imgResource, False, Nothing, sName)
			vi.TextImageRelation = eImageRelation

			Return vi

		End Function

		''' <summary>
		''' Builds a text box whose width comes from the ImageLibrarySize column. With "Percentuage"
		''' in the type and a positive value, the value is a percentage; otherwise it is a fixed
		''' pixel width, and zero keeps the default width.
		''' </summary>
		Private Shared Function priCreateSingleToolStripTextBox(ByVal rowLayout As System.Data.DataRow, _
																ByVal delTarget As EventHandler, _
																ByVal objOwner As Object, _
																ByVal sType As String, _
																ByVal sName As String, _
																ByVal objTag As Object) As System.Windows.Forms.ToolStripTextBox

			Dim vi As ToolStripTextBox = Nothing

			'-----------------------------------------------------------------------------------
			'----- Prende la larghezza per definire la larghezza del combo (standard =0 )
			'-----------------------------------------------------------------------------------
			Dim intWidth As Integer = If(rowLayout.IsNull("ImageLibrarySize"), 0, CType(rowLayout("ImageLibrarySize"), Integer))
			Dim sText As String = If(rowLayout.IsNull("Text"), String.Empty, rowLayout("Text").ToString)

			'-----------------------------------------------------------------------------------
			'----- Crea in BASE all'indicazione se NumericUpDown
			'-----------------------------------------------------------------------------------
			If sType.Contains("Percentuage") AndAlso _
			   intWidth > 0 Then
				' A value of 35 becomes 0.35 as the Percentuage. Overflow Never keeps the item on
				' the strip.
				Dim fltWidth As Single = CType(intWidth / 100, Single)
				vi = New ToolStripPercentuageTextBox(sName)
				CType(vi, IPercentuageToolStripItem).Percentuage = fltWidth
				vi.Overflow = ToolStripItemOverflow.Never
			Else
				' Plain text boxes get a fixed width when one is given; zero leaves the control's
				' default.
				vi = New ToolStripTextBox(sName)
				If intWidth > 0 Then
					vi.Width = intWidth
					' Mono lays a tool strip text box out at its text box's preferred width, 0 while it is empty
					vi.TextBox.MinimumSize = New System.Drawing.Size(intWidth, 0)
				End If
			End If

			If vi IsNot Nothing Then
				' Each text change is reported to an ISupportContextMenuClick owner with the inner
				' TextBox's name and current text.
				Dim delChanged As EventHandler = priGetDefaultTextChangedEventHandler(objOwner)
				vi.Text = sText
				' The handler reports the inner TextBox's Name, so it must match the row's Name
				' for the owner to know which field changed.
				vi.TextBox.Name = sName
				If delChanged IsNot Nothing Then
					AddHandler vi.TextBox.TextChanged, delChanged
				End If
			End If

			Return vi
		End Function

		''' <summary>
		''' Builds a combo box sized by the same width and percentage rule as the text box. It is
		''' locked to DropDownList, and selection changes are reported to the owner with the
		''' selected item.
		''' </summary>
		Private Shared Function priCreateSingleToolStripComboBox(ByVal rowLayout As System.Data.DataRow, _
																 ByVal delTarget As EventHandler, _
																 ByVal objOwner As Object, _
																 ByVal sType As String, _
																 ByVal sName As String, _
																 ByVal objTag As Object) As System.Windows.Forms.ToolStripComboBox

			Dim vi As ToolStripComboBox = Nothing

			'-----------------------------------------------------------------------------------
			'----- Prende la larghezza per definire la larghezza del combo (standard =0 )
			'-----------------------------------------------------------------------------------
			Dim intWidth As Integer = If(rowLayout.IsNull("ImageLibrarySize"), 0, CType(rowLayout("ImageLibrarySize"), Integer))
			Dim sText As String = If(rowLayout.IsNull("Text"), String.Empty, rowLayout("Text").ToString)

			'-----------------------------------------------------------------------------------
			'----- Crea in BASE all'indicazione se NumericUpDown
			'-----------------------------------------------------------------------------------
			If sType.Contains("Percentuage") AndAlso _
			   intWidth > 0 Then
				Dim fltWidth As Single = CType(intWidth / 100, Single)
				vi = New ToolStripPercentuageComboBox(sName)
				CType(vi, IPercentuageToolStripItem).Percentuage = fltWidth
				vi.Overflow = ToolStripItemOverflow.Never
			Else
				vi = New ToolStripComboBox(sName)
				If intWidth > 0 Then
					' Zero or a missing width leaves the combo at its default size.
					vi.Width = intWidth
				End If
			End If

			If vi IsNot Nothing Then
				Dim delChanged As EventHandler = priGetDefaultSelectedIndexChangedEventHandler(objOwner)
				' As with the text box, the inner ComboBox carries the row's Name because the
				' selection handler reports the sender's Name.
				vi.ComboBox.Name = sName
				' DropDownList allows only existing entries, including those bound from an
				' appended layout in CreateItems.
				vi.ComboBox.DropDownStyle = ComboBoxStyle.DropDownList
				If delChanged IsNot Nothing Then
					AddHandler vi.ComboBox.SelectedIndexChanged, delChanged
				End If
			End If

			Return vi
		End Function

		''' <summary>
		''' Wraps a custom control in a host item. Only types containing "ucComboBox" create a
		''' control; any other type yields Nothing, so such a row adds no item.
		''' </summary>
		Private Shared Function priCreateSingleToolStripControlHost(ByVal rowLayout As System.Data.DataRow, _
																	ByVal delTarget As EventHandler, _
																	ByVal objOwner As Object, _
																	ByVal sType As String, _
																	ByVal sName As String, _
																	ByVal objTag As Object) As System.Windows.Forms.ToolStripControlHost

			Dim objCtrl As Control = Nothing
			Dim vcth As ToolStripControlHost = Nothing

			'-----------------------------------------------------------------------------------
			'----- Prende la larghezza per definire la larghezza del combo (standard =0 )
			'-----------------------------------------------------------------------------------
			Dim intWidth As Integer = If(rowLayout.IsNull("ImageLibrarySize"), 0, CType(rowLayout("ImageLibrarySize"), Integer))
			Dim sText As String = If(rowLayout.IsNull("Text"), String.Empty, rowLayout("Text").ToString)

			'-----------------------------------------------------------------------------------
			'----- Controllo standard ucComboBox
			'-----------------------------------------------------------------------------------
			If sType.Contains("ucComboBox") Then
				' The owner receives the ucComboBox's SelectedItem under the row's Name through
				' the shared selection handler.
				Dim delChanged As EventHandler = priGetDefaultSelectedIndexChangedEventHandler(objOwner)
				Dim ucCB As New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
				ucCB.DrawMode = DrawMode.OwnerDrawFixed
				ucCB.DropDownStyle = ComboBoxStyle.DropDown
				ucCB.FlatStyle = FlatStyle.Flat
				ucCB.FormattingEnabled = True
				ucCB.ImageList = Nothing
				ucCB.Indent = 0
				ucCB.Name = sName
				If delChanged IsNot Nothing Then
					AddHandler ucCB.SelectedIndexChanged, delChanged
				End If
				objCtrl = ucCB
			End If

			If objCtrl IsNot Nothing Then
				'-----------------------------------------------------------------------------------
				'----- Verifica se è NumericUpDown per percentuale
				'-----------------------------------------------------------------------------------
				If sType.Contains("Percentuage") AndAlso _
				   intWidth > 0 Then
					Dim fltWidth As Single = CType(intWidth / 100, Single)
					' The host gets "host_" plus the row's Name, while the hosted control keeps
					' the plain Name that its handler reports. A row named "cbFilter" gives a host
					' named "host_cbFilter".
					vcth = New ToolStripPercentuageControlHost(objCtrl, String.Format("host_{0}", sName))
					CType(vcth, IPercentuageToolStripItem).Percentuage = fltWidth
					vcth.Overflow = ToolStripItemOverflow.Never
				Else
					vcth = New ToolStripControlHost(objCtrl, String.Format("host_{0}", sName))
					If intWidth > 0 Then
						vcth.Width = intWidth
					End If
				End If
			End If

			Return vcth
		End Function

#End Region

#Region " Utility priGetDefaultXXXXXXXXXXXX "

		''' <summary>
		''' Works out a click handler. An explicit delegate always wins. Without one, an
		''' ISupportContextMenuClick owner gets a lambda that forwards the item's Name and Tag.
		''' Async types get no owner handler, so the result stays Nothing.
		''' </summary>
		Private Shared Function priGetDefaultClickEventHandler(ByVal delDefault As EventHandler, ByVal objOwner As Object, ByVal boNeedsAsync As Boolean) As System.EventHandler

			Dim delClick As EventHandler = delDefault

			Try

				' The owner test runs only when no delegate was passed, so callers can override
				' the owner's command routing for a whole layout.
				If delDefault Is Nothing AndAlso _
				   TypeOf objOwner Is ISupportContextMenuClick Then

					Dim iSCMC As ISupportContextMenuClick = CType(objOwner, ISupportContextMenuClick)

					If Not boNeedsAsync AndAlso _
					   TypeOf iSCMC Is ISupportContextMenuClick Then

						delClick = Sub(sender As Object, e As EventArgs)

									   If TypeOf sender Is ToolStripItem Then
										   Dim tsi As ToolStripItem = CType(sender, ToolStripItem)
										   ' Name and Tag are read at click time, so the values
										   ' the owner receives are those set after construction,
										   ' including the Tag copied in
										   ' priCreateSingleToolStripItem.
										   iSCMC.OnExecuteUICommand(sender, tsi.Name, tsi.Tag)
									   End If

								   End Sub

					End If


				End If

			Catch ex As Exception
				' On failure the explicit delegate, possibly Nothing, is used unchanged.
				delClick = delDefault
			End Try

			Return delClick

		End Function

		''' <summary>
		''' Gives drop-down items an opening notice only when the owner implements
		''' ISupportContextMenuClickAndOpening; the owner receives the item's Name and Tag just
		''' before the submenu shows.
		''' </summary>
		Private Shared Function priGetDefaultOpeningEventHandler(ByVal objOwner As Object) As System.EventHandler

			Dim delOpening As EventHandler = Nothing

			Try

				If TypeOf objOwner Is ISupportContextMenuClickAndOpening Then

					Dim iSCMCO As ISupportContextMenuClickAndOpening = CType(objOwner, ISupportContextMenuClickAndOpening)

					delOpening = Sub(sender As Object, e As EventArgs)

									 If TypeOf sender Is ToolStripItem Then
										 Dim tsi As ToolStripItem = CType(sender, ToolStripItem)
										 iSCMCO.OnDropDownOpeningUICommand(sender, tsi.Name, tsi.Tag)
									 End If

								 End Sub

				End If

			Catch ex As Exception
				delOpening = Nothing
			End Try

			Return delOpening

		End Function

		''' <summary>
		''' Reports text changes through the same OnExecuteUICommand entry point as clicks, passing
		''' the text where a click passes the Tag, so the owner separates the two by Name.
		''' </summary>
		Private Shared Function priGetDefaultTextChangedEventHandler(ByVal objOwner As Object) As System.EventHandler

			Dim delTextChanged As EventHandler = Nothing

			Try

				If TypeOf objOwner Is ISupportContextMenuClick Then

					Dim iSCMC As ISupportContextMenuClick = CType(objOwner, ISupportContextMenuClick)

					delTextChanged = Sub(sender As Object, e As EventArgs)

										 ' Only a TextBox sender is forwarded, which is why the
										 ' handler is hooked to the inner TextBox rather than to
										 ' the host item.
										 If TypeOf sender Is TextBox Then
											 Dim oTB As TextBox = CType(sender, TextBox)
											 iSCMC.OnExecuteUICommand(sender, oTB.Name, oTB.Text)
										 End If

									 End Sub

				End If

			Catch ex As Exception
				delTextChanged = Nothing
			End Try

			Return delTextChanged

		End Function

		''' <summary>
		''' Forwards combo selection changes to an ISupportContextMenuClick owner with the sender's
		''' Name and SelectedItem; this serves both plain and ucComboBox creators.
		''' </summary>
		Private Shared Function priGetDefaultSelectedIndexChangedEventHandler(ByVal objOwner As Object) As System.EventHandler

			Dim delSelectedIndexChanged As EventHandler = Nothing

			Try

				If TypeOf objOwner Is ISupportContextMenuClick Then

					Dim iSCMC As ISupportContextMenuClick = CType(objOwner, ISupportContextMenuClick)

					delSelectedIndexChanged = Sub(sender As Object, e As EventArgs)

												  If TypeOf sender Is ComboBox Then
													  Dim oCB As ComboBox = CType(sender, ComboBox)
													  iSCMC.OnExecuteUICommand(sender, oCB.Name, oCB.SelectedItem)
												  End If

											  End Sub

				End If

			Catch ex As Exception
				delSelectedIndexChanged = Nothing
			End Try

			Return delSelectedIndexChanged

		End Function

		''' <summary>
		''' Restituisce un EventHandler di default per l'apertura di uno stripMenu collegato
		''' </summary>
		''' <param name="items"></param>
		''' <param name="objOwner"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Shared Function priGetDefaultEditOpeningCancelEventHandler(ByVal items() As ToolStripItem, _
																		   ByVal objOwner As Object) As System.ComponentModel.CancelEventHandler

			' Returns a strip Opening handler that reruns EnableEditCommands on these items, or
			' Nothing when the owner is not ISupportsEdit or no item has a numeric Tag.
			Dim delOpen As CancelEventHandler = Nothing

			Try

				If objOwner IsNot Nothing AndAlso _
				   TypeOf objOwner Is ISupportsEdit AndAlso _
				   items IsNot Nothing AndAlso _
				   items.Length > 0 Then

					Dim boHasCommands As Boolean = False
					' One numeric-tagged item is enough to attach the handler; the full pass
					' happens each time the menu opens.
					For Each vi As ToolStripItem In items
						If vi.Tag IsNot Nothing AndAlso _
						   IsNumeric(vi.Tag) Then
							boHasCommands = True
							Exit For
						End If
					Next

					If boHasCommands Then
						Dim cConsumer As ISupportsEdit = CType(objOwner, ISupportsEdit)

						delOpen = Sub(sender As Object, e As CancelEventArgs)
									  EnableEditCommands(items, cConsumer)
								  End Sub
					End If

				End If

			Catch ex As Exception
				delOpen = Nothing
			End Try

			Return delOpen

		End Function


		''' <summary>
		''' Restituisce un EventHandler di default per l'apertura di uno stripMenu collegato
		''' </summary>
		''' <param name="items"></param>
		''' <param name="objOwner"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Shared Function priGetDefaultEditOpeningEventHandler(ByVal items() As ToolStripItem, _
																	 ByVal objOwner As Object) As System.EventHandler

			' Same test as the Opening version, but the handler has the plain EventHandler
			' signature required by DropDownOpening on submenus built from appended layouts.
			Dim delOpen As EventHandler = Nothing

			Try

				If objOwner IsNot Nothing AndAlso _
				   TypeOf objOwner Is ISupportsEdit AndAlso _
				   items IsNot Nothing AndAlso _
				   items.Length > 0 Then

					Dim boHasCommands As Boolean = False
					For Each vi As ToolStripItem In items
						If vi.Tag IsNot Nothing AndAlso _
						   IsNumeric(vi.Tag) Then
							boHasCommands = True
							Exit For
						End If
					Next

					If boHasCommands Then
						Dim cConsumer As ISupportsEdit = CType(objOwner, ISupportsEdit)

						delOpen = Sub(sender As Object, e As EventArgs)
									  EnableEditCommands(items, cConsumer)
								  End Sub
					End If

				End If

			Catch ex As Exception
				delOpen = Nothing
			End Try

			Return delOpen

		End Function

		''' <summary>
		''' Restituisce un EventHandler di default per il click di uno stripItem Edit
		''' </summary>
		''' <param name="objTag"></param>
		''' <param name="objOwner"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Shared Function priGetDefaultEditClickEventHandler(ByVal objTag As Object, _
																   ByVal objOwner As Object) As System.EventHandler

			' Maps a numeric Tag, read as enMenuIndex, to an action on an ISupportsEdit owner.
			' Each action checks its Can* flag again at click time, so an item enabled when the
			' menu opened does nothing if the state changed since then.
			Dim delClick As EventHandler = Nothing

			Try

				If objOwner IsNot Nothing AndAlso _
				   TypeOf objOwner Is ISupportsEdit AndAlso _
				   objTag IsNot Nothing AndAlso _
				   IsNumeric(objTag) Then

					Dim cConsumer As ISupportsEdit = CType(objOwner, ISupportsEdit)

					' Indices with no action, such as Divider1, fall through to Case Else and
					' return Nothing, so the item uses the caller's delegate.
					Select Case CType(objTag, enMenuIndex)
						Case enMenuIndex.Undo
							delClick = Sub(sender As Object, e As EventArgs)
										   If cConsumer.CanUndo Then cConsumer.Undo()
									   End Sub

						Case enMenuIndex.Redo
							delClick = Sub(sender As Object, e As EventArgs)
										   If cConsumer.CanRedo Then cConsumer.Redo()
									   End Sub

						Case enMenuIndex.Cut
							delClick = Sub(sender As Object, e As EventArgs)
										   If cConsumer.CanCut Then cConsumer.Cut()
									   End Sub

						Case enMenuIndex.Copy
							delClick = Sub(sender As Object, e As EventArgs)
										   If cConsumer.CanCopy Then cConsumer.Copy()
									   End Sub

						Case enMenuIndex.Paste
							delClick = Sub(sender As Object, e As EventArgs)
										   If cConsumer.CanPaste Then cConsumer.Paste()
									   End Sub

						Case enMenuIndex.Delete
							delClick = Sub(sender As Object, e As EventArgs)
										   If cConsumer.CanDelete Then cConsumer.Delete()
									   End Sub

						Case enMenuIndex.SelectAll
							delClick = Sub(sender As Object, e As EventArgs)
										   If cConsumer.CanSelectAll Then cConsumer.SelectAll()
									   End Sub

						Case enMenuIndex.Properties
							delClick = Sub(sender As Object, e As EventArgs)
										   If cConsumer.CanShowProperties Then cConsumer.ShowProperties()
									   End Sub

						Case Else
					End Select

				End If
			Catch ex As Exception
				delClick = Nothing
			End Try

			Return delClick

		End Function

		Private Shared Function priGetDefaultDockOpeningCancelEventHandler(ByVal items() As ToolStripItem, _
																		   ByVal cConsumer As DockContent) As System.ComponentModel.CancelEventHandler

			' Returns a strip Opening handler that reruns EnableDockCommands for the given
			' content, or Nothing when there are no items; unlike the edit version it needs no
			' tagged items.
			Dim delOpen As CancelEventHandler = Nothing

			Try

				If items IsNot Nothing AndAlso _
				   items.Length > 0 Then

					delOpen = Sub(sender As Object, e As CancelEventArgs)
								  EnableDockCommands(items, cConsumer)
							  End Sub

				End If

			Catch ex As Exception
				delOpen = Nothing
			End Try

			Return delOpen

		End Function

		Private Shared Function priGetDefaultDockOpeningEventHandler(ByVal items() As ToolStripItem, _
																	 ByVal cConsumer As DockContent) As System.EventHandler

			' DropDownOpening counterpart of the handler above, used for dock submenus reached
			' through AppendLayout.
			Dim delOpen As EventHandler = Nothing

			Try

				If items IsNot Nothing AndAlso _
				   items.Length > 0 Then

					delOpen = Sub(sender As Object, e As EventArgs)
								  EnableDockCommands(items, cConsumer)
							  End Sub

				End If

			Catch ex As Exception
				delOpen = Nothing
			End Try

			Return delOpen

		End Function

		Private Shared Function priGetDefaultDockClickEventHandler(ByVal objTag As Object, _
																   ByVal cConsumer As DockContent) As System.EventHandler
			' Maps a dock item's Tag to an action on the content. A numeric Tag is read as a
			' DockState, a Screen Tag floats the content on that screen, and the strings "Close",
			' "CloseAll", "CloseNotOne" and "NewPane" run window commands. Any other Tag yields
			' Nothing.
			Dim delClick As EventHandler = Nothing

			Try

				If objTag IsNot Nothing Then

					If IsNumeric(objTag) Then

						Select Case CType(objTag, DockState)
							Case DockState.Float
								delClick = Sub(sender As Object, e As EventArgs)
											   cConsumer.DockState = DockState.Float
										   End Sub

							' Every side tag in this range runs the same action, so the menu item
							' restores docking but does not pick a side; this matches
							' EnableDockCommands checking every side item together.
							Case DockState.DockTop To DockState.DockRight
								delClick = Sub(sender As Object, e As EventArgs)

											   ' With no ShowHint, only an auto-hidden content is
											   ' pinned back to its own side, and a content in any
											   ' other state is left as it is. With a ShowHint,
											   ' that state is applied, whatever the side item
											   ' says.
											   If cConsumer.ShowHint = DockState.Unknown Then
												   Select Case cConsumer.DockState
													   Case DockState.DockTopAutoHide
														   cConsumer.DockState = DockState.DockTop
													   Case DockState.DockBottomAutoHide
														   cConsumer.DockState = DockState.DockBottom
													   Case DockState.DockLeftAutoHide
														   cConsumer.DockState = DockState.DockLeft
													   Case DockState.DockRightAutoHide
														   cConsumer.DockState = DockState.DockRight
												   End Select
											   Else
												   cConsumer.DockState = cConsumer.ShowHint
											   End If

										   End Sub

							Case DockState.Document
								delClick = Sub(sender As Object, e As EventArgs)
											   cConsumer.DockState = DockState.Document
										   End Sub

							' The auto-hide tags unpin content docked on a side to that side's
							' auto-hide state; content that is floating or in the document area
							' does not change.
							Case DockState.DockTopAutoHide To DockState.DockRightAutoHide
								delClick = Sub(sender As Object, e As EventArgs)

											   Select Case cConsumer.DockState
												   Case DockState.DockTop
													   cConsumer.DockState = DockState.DockTopAutoHide
												   Case DockState.DockLeft
													   cConsumer.DockState = DockState.DockLeftAutoHide
												   Case DockState.DockBottom
													   cConsumer.DockState = DockState.DockBottomAutoHide
												   Case DockState.DockRight
													   cConsumer.DockState = DockState.DockRightAutoHide
											   End Select

										   End Sub

							' Hide keeps the content alive, as opposed to the "Close" command
							' below.
							Case DockState.Hidden
								delClick = Sub(sender As Object, e As EventArgs)
											   cConsumer.Hide()
										   End Sub

						End Select

					ElseIf TypeOf objTag Is Screen Then

						' The Screen captured from the Tag is read when clicked, so the content
						' floats over that screen's working area, excluding taskbars, as of that
						' moment.
						delClick = Sub(sender As Object, e As EventArgs)
									   cConsumer.FloatAt(DirectCast(objTag, Screen).WorkingArea)
								   End Sub

					Else

						' String commands are case-sensitive exact matches; any other text yields
						' no handler.
						Select Case objTag.ToString
							Case "Close"
								delClick = Sub(sender As Object, e As EventArgs)
											   cConsumer.Close()
										   End Sub

							Case "CloseAll"
								delClick = Sub(sender As Object, e As EventArgs)
											   Jallavik.Framework.UI.FormManager.FormManager.Current.MainDisplaySession.CloseCurrentContents()
										   End Sub

							' Closes the session's current contents except this one, which is
							' passed as the one to keep.
							Case "CloseNotOne"
								delClick = Sub(sender As Object, e As EventArgs)
											   Jallavik.Framework.UI.FormManager.FormManager.Current.MainDisplaySession.CloseCurrentContents(cConsumer)
										   End Sub

							Case "NewPane"
								delClick = Sub(sender As Object, e As EventArgs)

											   ' Content outside the document area is first moved
											   ' into it; a second click then splits it.
											   If cConsumer.DockState = DockState.Document Then
												   Dim dpCurrent As DockPane = cConsumer.Pane
												   ' When the pane holds other documents, this one
												   ' moves to a new pane on the right taking half the
												   ' space. For example, a pane with three tabs becomes
												   ' two panes, the original keeping two tabs.
												   If dpCurrent.Contents.Count > 1 Then
													   cConsumer.Show(dpCurrent, DockAlignment.Right, 0.5)
												   Else
													   ' When it is alone in its pane, it moves into the
													   ' first other document pane of the panel; when no
													   ' other document pane exists, nothing happens.
													   Dim dpTarget As DockPane = Nothing
													   For Each dp As DockPane In dpCurrent.DockPanel.Panes
														   If dp IsNot dpCurrent AndAlso _
															  dp.Appearance = DockPane.AppearanceStyle.Document Then
															   dpTarget = dp
															   Exit For
														   End If
													   Next
													   If dpTarget IsNot Nothing Then
														   cConsumer.Show(dpTarget, Nothing)
													   End If
												   End If
											   Else
												   cConsumer.DockState = DockState.Document
											   End If

										   End Sub

							Case Else

						End Select

					End If

				End If

			Catch ex As Exception
				delClick = Nothing
			End Try

			Return delClick

		End Function


#End Region

	End Class

End Namespace
