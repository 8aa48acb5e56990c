/*
 * Builds WinForms tool strip items and context menus from the rows of a "MenuLayout" DataTable
 * kept in the application's locale data set, and wires up their click and drop-down handlers.
 * CreateStrip calls CreateItems. CreateItems selects one layout's rows in ID order and turns each
 * row into an item through a chain of private factories, picked from the row's Type text. It also
 * nests any layout named in AppendLayout, either under the item or inline in the list. Handlers
 * come from an explicit EventHandler when one is given; otherwise they come from the owner object:
 * edit commands for ISupportsEdit, dock commands for DockContent, or callbacks through the
 * context-menu interfaces. EnableEditCommands and EnableDockCommands sync item state with an owner
 * and can run each time a menu opens. Exceptions are caught inside the methods that have a try
 * block, and the item builders log them and return null.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Jallavik.Framework.App;
using Jallavik.Framework.Core;
using Jallavik.Framework.Core.Log;
using Jallavik.Framework.UI.Bars;
using Jallavik.Framework.UI.Docking;
using Jallavik.Framework.UI.Icons;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Jallavik.Framework.UI.Menu
{
    /// <summary>
    /// Holds only static members and no state of its own; the one shared resource is the layout
    /// table, which is registered in BaseApp.Current.LocaleDataSet.
    /// </summary>
    public class clContextMenuManager
    {

        /// <summary>
        /// Name under which the layout table is looked up in, or added to, the locale data set.
        /// </summary>
        public const string MENU_LAYOUT_TABLENAME = "MenuLayout";

        /// <summary>
        /// Convenience overloads pass null for whichever of the click handler and the owner are
        /// left out, so clicks are then routed only through the owner or not at all.
        /// </summary>
        public static ContextMenuStrip CreateStrip(string sLayoutName)
        {
            return CreateStrip(sLayoutName, null, null);
        }

        public static ContextMenuStrip CreateStrip(string sLayoutName, EventHandler del)
        {
            return CreateStrip(sLayoutName, del, null);
        }

        /// <summary>
        /// Returns null, not an empty strip, when the layout produces no items, so callers must
        /// check before attaching the result to a control.
        /// </summary>
        public static ContextMenuStrip CreateStrip(string sLayoutName, EventHandler del, object objOwner)
        {
            ContextMenuStrip functionReturnValue = null;
            // GetObjectValue is the Visual Basic helper for passing boxed values through unchanged
            // in identity; the owner is forwarded so every item can bind its handlers to it.
            ToolStripItem[] items = CreateItems(sLayoutName, del, RuntimeHelpers.GetObjectValue(objOwner));
            if (items != null && items.Length > 0)
            {
                CancelEventHandler delOpening = null;
                functionReturnValue = new ContextMenuStrip();
                // The strip takes the layout name, so the name can be used later to tell which
                // layout a strip came from.
                functionReturnValue.Name = sLayoutName;
                functionReturnValue.Items.AddRange(items);
                // The check is a case-sensitive substring test on the layout name, so a layout
                // such as "GRID_EDIT" gets edit-state refreshing on open, while "grid_edit" does
                // not.
                if (sLayoutName.Contains("EDIT"))
                {
                    delOpening = priGetDefaultEditOpeningEvent(items, RuntimeHelpers.GetObjectValue(objOwner));
                }
                else if (sLayoutName.Contains("DOCK"))
                {
                    delOpening = priGetDefaultDockOpeningEvent(items, RuntimeHelpers.GetObjectValue(objOwner));
                }
                // A factory returns null when the owner does not fit its pattern, and in that case
                // the strip opens without any state refresh.
                if (delOpening != null)
                {
                    functionReturnValue.Opening += delOpening;
                }
            }
            return functionReturnValue;
        }

        public static ToolStripItem[] CreateItems(string sLayoutName)
        {
            return CreateItems(sLayoutName, null, null);
        }

        public static ToolStripItem[] CreateItems(string sLayoutName, EventHandler del)
        {
            return CreateItems(sLayoutName, del, null);
        }

        /// <summary>
        /// Walks the layout's rows and returns their items in ID order, or null when there are no
        /// rows, the table cannot be read, or any exception escapes the loop; a failure therefore
        /// drops the whole layout, not only one row.
        /// </summary>
        public static ToolStripItem[] CreateItems(string sLayoutName, EventHandler del, object objOwner)
        {
            ToolStripItem[] functionReturnValue = null;
            try
            {
                List<ToolStripItem> lstItems = null;
                // The filter embeds the layout name between single quotes as a DataTable
                // expression, and the sort puts items in ascending ID order, which is the order
                // they appear in the menu.
                DataRow[] _with1 = priGetMenuLayoutTable(MENU_LAYOUT_TABLENAME).Select(string.Format(" Layout = '{0}' ", sLayoutName), " ID ASC ");
                int nIndex = 0;
                int nLen = _with1.Length;
                while (nIndex < nLen)
                {
                    DataRow rowLayout = _with1[nIndex];
                    // Returns null for a row that cannot be built or whose type resolves to
                    // nothing; the row's AppendLayout is still processed below.
                    ToolStripItem tsi = priCreateSingleItem(rowLayout, del, RuntimeHelpers.GetObjectValue(objOwner));
                    string sAppendLayout = (rowLayout.IsNull("AppendLayout") ? string.Empty : rowLayout["AppendLayout"].ToString());
                    // The case-sensitive comparison stops a layout from appending itself, which
                    // would otherwise recurse on the same rows with no end.
                    if (!string.IsNullOrEmpty(sAppendLayout) && Operators.CompareString(sAppendLayout, sLayoutName, false) != 0)
                    {
                        ToolStripItem[] ctxAppend = CreateItems(sAppendLayout, del, RuntimeHelpers.GetObjectValue(objOwner));
                        if (ctxAppend != null && ctxAppend.Length > 0)
                        {
                            // Appended items go under the row's item when that item can hold a
                            // drop-down, and otherwise go flat into this list.
                            bool bMainList = true;
                            if (tsi != null)
                            {
                                // A menu item, split button or drop-down button takes the appended
                                // layout as its submenu; separators, labels, text boxes and plain
                                // buttons cannot, so their appended items are added alongside
                                // them.
                                if (tsi is ToolStripMenuItem)
                                {
                                    ((ToolStripMenuItem)tsi).DropDownItems.AddRange(ctxAppend);
                                    bMainList = false;
                                }
                                else if (tsi is ToolStripSplitButton)
                                {
                                    ((ToolStripSplitButton)tsi).DropDown.Items.AddRange(ctxAppend);
                                    bMainList = false;
                                }
                                else if (tsi is ToolStripDropDownButton)
                                {
                                    ((ToolStripDropDownButton)tsi).DropDown.Items.AddRange(ctxAppend);
                                    bMainList = false;
                                }
                            }

                            // Inline appended items are added before the row's own item, so a
                            // button row with AppendLayout "X" yields X's items followed by the
                            // button.
                            if (bMainList)
                            {
                                // The list is created lazily, which is what lets the method return
                                // null instead of an empty array when nothing was produced.
                                if (lstItems == null)
                                {
                                    lstItems = new List<ToolStripItem>(ctxAppend);
                                }
                                else
                                {
                                    lstItems.AddRange(ctxAppend);
                                }
                            }
                        }
                    }

                    if (tsi != null)
                    {
                        if (lstItems == null)
                        {
                            lstItems = new List<ToolStripItem>() { tsi };
                        }
                        else
                        {
                            lstItems.Add(tsi);
                        }
                    }
                    // Checked arithmetic makes an overflow throw instead of wrapping, and the
                    // catch below would turn that into a null result.
                    checked
                    {
                        nIndex += 1;
                    }
                }

                if (lstItems != null)
                {
                    functionReturnValue = lstItems.ToArray();
                }
            }
            catch (Exception ex)
            {
                // SetProjectError and ClearProjectError keep the Visual Basic Err state in step
                // with the catch; the exception is logged and the method returns null.
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                functionReturnValue = null;
                BaseApp.Current.GlobalLogger.Append(ex2);
                ProjectData.ClearProjectError();
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Sets Visible and Enabled on each top-level item whose Tag is numeric, reading the flags
        /// from the edit consumer; items inside submenus are not visited.
        /// </summary>
        public static bool EnableEditCommands(ToolStripItem[] items, ISupportsEdit cConsumer)
        {
            bool bEdit = false;
            try
            {
                foreach (ToolStripItem tsi in items)
                {
                    // Only items whose Tag is numeric count as edit commands; the number is read
                    // as an enMenuIndex, so an item tagged with the value of Undo follows CanUndo.
                    if (tsi.Tag != null && Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(tsi.Tag)))
                    {
                        switch ((enMenuIndex)Conversions.ToInteger(tsi.Tag))
                        {
                            case enMenuIndex.Undo:
                                {
                                    tsi.Visible = cConsumer.UndoVisible;
                                    tsi.Enabled = cConsumer.CanUndo;
                                    break;
                                }

                            case enMenuIndex.Redo:
                                {
                                    tsi.Visible = cConsumer.RedoVisible;
                                    tsi.Enabled = cConsumer.CanRedo;
                                    break;
                                }

                            case enMenuIndex.Divider1:
                                {
                                    // The divider under Undo and Redo is shown while either of
                                    // them is visible and hidden when both are hidden.
                                    tsi.Visible = cConsumer.UndoVisible | cConsumer.RedoVisible;
                                    break;
                                }

                            case enMenuIndex.Cut:
                                {
                                    tsi.Enabled = cConsumer.CanCut;
                                    break;
                                }

                            case enMenuIndex.Copy:
                                {
                                    tsi.Enabled = cConsumer.CanCopy;
                                    break;
                                }

                            case enMenuIndex.Paste:
                                {
                                    tsi.Enabled = cConsumer.CanPaste;
                                    break;
                                }

                            case enMenuIndex.Delete:
                                {
                                    tsi.Enabled = cConsumer.CanDelete;
                                    break;
                                }

                            case enMenuIndex.SelectAll:
                                {
                                    tsi.Enabled = cConsumer.CanSelectAll;
                                    break;
                                }

                            case enMenuIndex.Properties:
                                {
                                    tsi.Enabled = cConsumer.CanShowProperties;
                                    break;
                                }
                        }
                        // Any numeric Tag sets the result, including a value that matched none of
                        // the cases, so true means at least one item was recognised as a command.
                        bEdit = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                bEdit = false;
                ProjectData.ClearProjectError();
            }
            // Any exception from the consumer's properties makes the result false; items updated
            // before the failure keep their new state.
            return bEdit;
        }

        /// <summary>
        /// Puts a check mark on the menu item that matches the dock content's current state,
        /// reading each item's numeric Tag as a DockState.
        /// </summary>
        public static bool EnableDockCommands(ToolStripItem[] items, DockContent cConsumer)
        {
            bool bDock = false;
            try
            {
                foreach (ToolStripItem tsi in items)
                {
                    // Only menu items can show a check mark, so other item types are skipped even
                    // when they carry a numeric Tag.
                    if (tsi is ToolStripMenuItem && tsi.Tag != null && Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(tsi.Tag)))
                    {
                        ToolStripMenuItem tsm = (ToolStripMenuItem)tsi;
                        DockState dockState = (DockState)Conversions.ToInteger(tsi.Tag);
                        // All four auto-hide tags behave as one group: with the content at
                        // DockLeftAutoHide, an item tagged DockTopAutoHide is still checked,
                        // because any auto-hide state falls within the range.
                        if (dockState >= DockState.DockTopAutoHide && dockState <= DockState.DockRightAutoHide)
                        {
                            tsm.Checked = cConsumer.DockState >= DockState.DockTopAutoHide && cConsumer.DockState <= DockState.DockRightAutoHide;
                        }
                        else if (dockState >= DockState.DockTop && dockState <= DockState.DockRight)
                        {
                            // The four docked sides are grouped the same way, so any item tagged
                            // with a side is checked while the content is docked on any side.
                            tsm.Checked = cConsumer.DockState >= DockState.DockTop && cConsumer.DockState <= DockState.DockRight;
                        }
                        else
                        {
                            // Float, Document, Hidden and any other state must match exactly.
                            tsm.Checked = cConsumer.DockState == dockState;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                bDock = false;
                ProjectData.ClearProjectError();
            }
            return bDock;
        }

        /// <summary>
        /// Returns the shared layout table; on first use, when the data set has no such table, it
        /// creates one with the expected schema and registers it so that later calls find it.
        /// </summary>
        private static DataTable priGetMenuLayoutTable(string sTableName)
        {
            DataTable functionReturnValue = null;
            try
            {
                if (BaseApp.Current.LocaleDataSet.Tables.Contains(sTableName))
                {
                    functionReturnValue = BaseApp.Current.LocaleDataSet.Tables[sTableName];
                }
                else
                {
                    // A table created here has no rows, so CreateItems finds nothing and returns
                    // null until rows are added to it.
                    functionReturnValue = new DataTable(sTableName);
                    DataColumn idCol = new DataColumn("ID", typeof(int));
                    {
                        idCol.AllowDBNull = false;
                        // ID is unique and non-null because it is both the primary key and the
                        // sort order of items within a layout.
                        idCol.Unique = true;
                    }
                    functionReturnValue.Columns.Add(idCol);
                    {
                        var _with2 = functionReturnValue;
                        DataColumn colLayout = _with2.Columns.Add("Layout", typeof(string));
                        colLayout.AllowDBNull = false;
                        DataColumn colType = _with2.Columns.Add("Type", typeof(string));
                        DataColumn colName = _with2.Columns.Add("Name", typeof(string));
                        colName.AllowDBNull = false;
                        DataColumn colAppendLayout = _with2.Columns.Add("AppendLayout", typeof(string));
                        DataColumn colText = _with2.Columns.Add("Text", typeof(string));
                        DataColumn colImageKey = _with2.Columns.Add("ImageLibraryKey", typeof(string));
                        // ImageLibrarySize is read as an enIconSize for icons, and as a percentage
                        // number for the Percentuage text box type.
                        DataColumn colImageSize = _with2.Columns.Add("ImageLibrarySize", typeof(ushort));
                        DataColumn colVisible = _with2.Columns.Add("Visible", typeof(bool));
                        // Defaults apply to newly added rows, so a row that omits Visible or
                        // Enabled gets true and one that omits Checked or CheckOnClick gets false,
                        // and the boolean conversions later have a value to read.
                        colVisible.DefaultValue = true;
                        DataColumn colEnabled = _with2.Columns.Add("Enabled", typeof(bool));
                        colEnabled.DefaultValue = true;
                        DataColumn colChecked = _with2.Columns.Add("Checked", typeof(bool));
                        colChecked.DefaultValue = false;
                        DataColumn colCheckOnClick = _with2.Columns.Add("CheckOnClick", typeof(bool));
                        colCheckOnClick.DefaultValue = false;
                        DataColumn colToolTipText = _with2.Columns.Add("ToolTipText", typeof(string));
                        // Tag is typed object so a row can hold either a numeric command code or
                        // any other value; only numeric tags drive the edit and dock logic.
                        DataColumn colTag = _with2.Columns.Add("Tag", typeof(object));
                        DataColumn colCheckGroupName = _with2.Columns.Add("CheckGroupName", typeof(string));
                        DataColumn colShortcutKeys = _with2.Columns.Add("ShortcutKeys", typeof(Keys));
                        colShortcutKeys.DefaultValue = Keys.None;
                        DataColumn colMergeAction = _with2.Columns.Add("MergeAction", typeof(MergeAction));
                        // Rows added without a MergeAction get MatchOnly here, while a null value
                        // in that column makes the item builder fall back to Append.
                        colMergeAction.DefaultValue = MergeAction.MatchOnly;
                        DataColumn colMergeIndex = _with2.Columns.Add("MergeIndex", typeof(int));
                        colMergeIndex.DefaultValue = 0;
                        _with2.PrimaryKey = new[] { idCol };
                    }

                    // Registering the table makes it part of the shared locale data set, so rows
                    // loaded into it afterwards are found by later lookups.
                    BaseApp.Current.LocaleDataSet.Tables.Add(functionReturnValue);
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                // On failure the method returns null, and CreateItems then fails on Select and
                // returns null itself.
                functionReturnValue = null;
                BaseApp.Current.GlobalLogger.Append(ex2);
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        /// <summary>
        /// Builds one item from a row. It works out the item type, delegates construction, and then
        /// applies the settings common to every type: enabled, visible, tooltip, check group and
        /// merge.
        /// </summary>
        private static ToolStripItem priCreateSingleItem(DataRow rowLayout, EventHandler delTarget, object objOwner)
        {
            ToolStripItem tsiReturn = null;
            try
            {
                // Type is trimmed so that padded values still match in the substring tests made in
                // the dispatcher.
                string sType = (rowLayout.IsNull("Type") ? string.Empty : rowLayout["Type"].ToString().Trim());
                string sText = (rowLayout.IsNull("Text") ? string.Empty : rowLayout["Text"].ToString());
                string sAppendLayout = (rowLayout.IsNull("AppendLayout") ? string.Empty : rowLayout["AppendLayout"].ToString());
                // When Type is blank the type is inferred: text means a menu item, and no text
                // with no AppendLayout means a separator.
                if (string.IsNullOrEmpty(sType))
                {
                    if (!string.IsNullOrEmpty(sText))
                    {
                        sType = "ToolStripMenuItem";
                    }
                    else if (string.IsNullOrEmpty(sAppendLayout))
                    {
                        // A blank row with an AppendLayout keeps an empty type, so no item is
                        // built and CreateItems places the appended layout's items inline at that
                        // position.
                        sType = "ToolStripSeparator";
                    }
                }

                // Returns null when the type is empty or not recognised, and in that case none of
                // the settings below are applied.
                tsiReturn = priCreateSingleToolStripItem(rowLayout, delTarget, RuntimeHelpers.GetObjectValue(objOwner), sType);
                if (tsiReturn != null)
                {
                    // The column's existence is checked because the layout table may come from the
                    // data set with a different schema than the one built here.
                    string sCheckGroup = (rowLayout.Table.Columns.Contains("CheckGroupName") && !rowLayout.IsNull("CheckGroupName") ? rowLayout["CheckGroupName"].ToString().Trim() : string.Empty);
                    var _with3 = tsiReturn;
                    // Enabled and Visible are read from the row with no null check, relying on the
                    // column defaults for rows that did not set them.
                    _with3.Enabled = Conversions.ToBoolean(rowLayout["Enabled"]);
                    _with3.Visible = Conversions.ToBoolean(rowLayout["Visible"]);
                    // A null MergeAction is treated as Append, and the merge block below is then
                    // skipped so the item keeps its default merge settings.
                    MergeAction mergeAction = (MergeAction)Conversions.ToInteger(rowLayout.IsNull("MergeAction") ? MergeAction.Append : rowLayout["MergeAction"]);
                    {
                        // An explicit tooltip is also echoed to the logger's "Indicate" channel at
                        // low severity while the mouse is over the item, and that channel is
                        // cleared when the mouse leaves.
                        if (!rowLayout.IsNull("ToolTipText"))
                        {
                            string sToolTipText = rowLayout["ToolTipText"].ToString();
                            _with3.ToolTipText = sToolTipText;
                            _with3.MouseEnter += (object sender, EventArgs e) => BaseApp.Current.GlobalLogger.AppendLine("Indicate", enGlobalLoggerSeverity.Low, tsiReturn.ToolTipText);
                            _with3.MouseLeave += (object sender, EventArgs e) => BaseApp.Current.GlobalLogger.Clear("Indicate");
                        }
                        else
                        {
                            // Without an explicit tooltip the text is used with ampersand
                            // mnemonics removed, so "&Save" becomes "Save".
                            _with3.ToolTipText = sText.Replace("&", string.Empty);
                        }

                        // A check group makes the items in a shared drop-down behave like radio
                        // options when they are clicked.
                        if (!string.IsNullOrEmpty(sCheckGroup))
                        {
                            // The handler is attached in addition to any click handler given at
                            // construction, so command dispatch and group unchecking both run.
                            _with3.Click += (object sender, EventArgs e) =>
                            {
                                if (sender != null && sender is ToolStripMenuItem)
                                {
                                    var _with4 = (ToolStripMenuItem)sender;
                                    // The handler only acts when the clicked item is checked at
                                    // the time Click runs and sits inside a parent item, because
                                    // the siblings are found through OwnerItem.
                                    if (_with4.Checked && _with4.OwnerItem != null)
                                    {
                                        ToolStripItemCollection tsc = null;
                                        // Siblings are found only under a menu item or a drop-down
                                        // button owner, and for any other owner nothing is
                                        // unchecked.
                                        if (_with4.OwnerItem is ToolStripMenuItem)
                                        {
                                            tsc = ((ToolStripMenuItem)_with4.OwnerItem).DropDownItems;
                                        }
                                        else if (_with4.OwnerItem is ToolStripDropDownButton)
                                        {
                                            tsc = ((ToolStripDropDownButton)_with4.OwnerItem).DropDownItems;
                                        }

                                        if (tsc != null && tsc.Count > 0)
                                        {
                                            foreach (ToolStripItem tsi in tsc)
                                            {
                                                if (tsi is ToolStripMenuItem)
                                                {
                                                    var _with5 = (ToolStripMenuItem)tsi;
                                                    // Only siblings that are checked, enabled, toggle on
                                                    // click and whose Name does not start with the group
                                                    // name are unchecked; names sharing that prefix are
                                                    // left as they are, so the prefix also protects the
                                                    // group's own items.
                                                    if (_with5.CheckOnClick == true && _with5.Checked == true && _with5.Enabled == true && !_with5.Name.StartsWith(sCheckGroup))
                                                    {
                                                        _with5.Checked = false;
                                                    }
                                                }
                                            }
                                        }
                                    }
                                }
                            };
                        }

                        // Merge settings are only written when the row asks for something other
                        // than Append, with MergeIndex defaulting to 0 when the column is null.
                        if (mergeAction != MergeAction.Append)
                        {
                            int nIndex = Conversions.ToInteger(mergeAction == MergeAction.Append || rowLayout.IsNull("MergeIndex") ? 0 : rowLayout["MergeIndex"]);
                            _with3.MergeAction = mergeAction;
                            _with3.MergeIndex = nIndex;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                tsiReturn = null;
                BaseApp.Current.GlobalLogger.Append(ex2);
                ProjectData.ClearProjectError();
            }

            return tsiReturn;
        }

        /// <summary>
        /// Chooses the concrete item factory from the type string and copies the row's Tag onto
        /// whatever item it produced.
        /// </summary>
        private static ToolStripItem priCreateSingleToolStripItem(DataRow rowLayout, EventHandler delTarget, object objOwner, string sType)
        {
            ToolStripItem tsiReturn = null;
            object objTag = null;
            try
            {
                if (!string.IsNullOrEmpty(sType))
                {
                    string sName = rowLayout["Name"].ToString();
                    // The Tag is read before dispatch so the edit and dock factories can pick
                    // their command from it.
                    objTag = RuntimeHelpers.GetObjectValue(rowLayout.IsNull("Tag") ? null : rowLayout["Tag"]);
                    // Order matters: "Separator" and "MenuItem" are substring tests checked first,
                    // then suffix tests, so "ToolStripSplitButton" reaches the button factory and
                    // an unknown type returns null.
                    if (sType.Contains("Separator"))
                    {
                        tsiReturn = new ToolStripSeparator();
                        tsiReturn.Name = sName;
                    }
                    else if (sType.Contains("MenuItem"))
                    {
                        tsiReturn = priCreateSingleToolStripMenuItem(rowLayout, delTarget, RuntimeHelpers.GetObjectValue(objOwner), sType, sName, RuntimeHelpers.GetObjectValue(objTag));
                    }
                    else if (sType.EndsWith("Button"))
                    {
                        tsiReturn = priCreateSingleToolStripButton(rowLayout, delTarget, RuntimeHelpers.GetObjectValue(objOwner), sType, sName, RuntimeHelpers.GetObjectValue(objTag));
                    }
                    else if (sType.EndsWith("Label"))
                    {
                        tsiReturn = priCreateSingleToolStripLabel(rowLayout, delTarget, RuntimeHelpers.GetObjectValue(objOwner), sType, sName, RuntimeHelpers.GetObjectValue(objTag));
                    }
                    else if (sType.EndsWith("TextBox"))
                    {
                        tsiReturn = priCreateSingleToolStripTextBox(rowLayout, delTarget, RuntimeHelpers.GetObjectValue(objOwner), sType, sName, RuntimeHelpers.GetObjectValue(objTag));
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                tsiReturn = null;
                BaseApp.Current.GlobalLogger.Append(ex2);
                ProjectData.ClearProjectError();
            }
            finally
            {
                // The Tag is set in finally so that every successfully built item carries it,
                // whichever factory made it.
                if (tsiReturn != null && objTag != null)
                {
                    tsiReturn.Tag = RuntimeHelpers.GetObjectValue(objTag);
                }
            }

            return tsiReturn;
        }

        /// <summary>
        /// Builds a menu item as one of three kinds: an edit command, a dock command, or a plain
        /// item whose click goes to the given handler or to the owner.
        /// </summary>
        private static ToolStripMenuItem priCreateSingleToolStripMenuItem(DataRow rowLayout, EventHandler delTarget, object objOwner, string sType, string sName, object objTag)
        {
            ToolStripMenuItem tsiReturn = null;
            string sText = rowLayout.IsNull("Text") ? string.Empty : rowLayout["Text"].ToString();
            // A null ShortcutKeys cell means no shortcut.
            Keys keys = (Keys)Conversions.ToInteger(rowLayout.IsNull("ShortcutKeys") ? Keys.None : rowLayout["ShortcutKeys"]);
            Image imgIcon = null;
            // An icon is loaded only when both the library key and the size are present.
            if (!rowLayout.IsNull("ImageLibraryKey") && !rowLayout.IsNull("ImageLibrarySize"))
            {
                enIconSize size = (enIconSize)Conversions.ToUShort(rowLayout["ImageLibrarySize"]);
                string sKey = Conversions.ToString(rowLayout["ImageLibraryKey"]);
                imgIcon = absIconManager.Current.GetSingleResourceImage(sKey, size, false);
            }

            // The kind is chosen by a case-sensitive substring of the type, so "EditMenuItem" is
            // an edit command and "DockMenuItem" is a dock command.
            if (sType.Contains("Edit"))
            {
                EventHandler delDefaultEdit = priGetDefaultEditClickEvent(RuntimeHelpers.GetObjectValue(objTag), RuntimeHelpers.GetObjectValue(objOwner));
                if (imgIcon == null)
                {
                    // Edit items without a library icon fall back to the 16-pixel picture that
                    // clEditMenuManager returns for the tag's command index.
                    imgIcon = clEditMenuManager.get_EditPictureSize16((enMenuIndex)Conversions.ToInteger(objTag));
                }

                // The owner's built-in edit action is preferred; the caller's handler is used only
                // when the owner or the tag yields no action.
                tsiReturn = new ToolStripMenuItem(sText, imgIcon, (delDefaultEdit != null ? delDefaultEdit : delTarget), sName);
            }
            else if (sType.Contains("Dock"))
            {
                // Dock items follow the same rule: the DockContent action is preferred and the
                // caller's handler is the fallback.
                EventHandler delDefaultDock = priGetDefaultDockClickEvent(RuntimeHelpers.GetObjectValue(objTag), RuntimeHelpers.GetObjectValue(objOwner));
                tsiReturn = new ToolStripMenuItem(sText, imgIcon, (delDefaultDock != null ? delDefaultDock : delTarget), sName);
            }
            else
            {
                string sAppendLayout = rowLayout.IsNull("AppendLayout") ? string.Empty : rowLayout["AppendLayout"].ToString();
                // An item that heads an appended submenu gets no click handler, and it gets a
                // drop-down opening callback to the owner instead; other items get the click
                // handler.
                EventHandler delDefault = string.IsNullOrEmpty(sAppendLayout) ? priGetDefaultClickEvent(delTarget, RuntimeHelpers.GetObjectValue(objOwner)) : null;
                EventHandler delDropDownOpening = string.IsNullOrEmpty(sAppendLayout) ? null : priGetDefaultOpeningEvent(RuntimeHelpers.GetObjectValue(objOwner));
                tsiReturn = new ToolStripMenuItem(sText, imgIcon, delDefault, sName);
                var _with6 = tsiReturn;
                // Checked and CheckOnClick apply only to plain items, so edit and dock items never
                // toggle on click.
                _with6.Checked = Conversions.ToBoolean(rowLayout["Checked"]);
                _with6.CheckOnClick = Conversions.ToBoolean(rowLayout["CheckOnClick"]);
                if (delDropDownOpening != null)
                {
                    _with6.DropDownOpening += delDropDownOpening;
                }

            }

            // The row's shortcut is applied only if the item does not already have one.
            if (tsiReturn != null && keys != Keys.None && tsiReturn.ShortcutKeys == Keys.None)
            {
                tsiReturn.ShortcutKeys = keys;
            }

            return tsiReturn;
        }

        /// <summary>
        /// Builds a split, drop-down or plain button, laying out the image beside the text for
        /// 16x16 icons and above it otherwise.
        /// </summary>
        private static ToolStripItem priCreateSingleToolStripButton(DataRow rowLayout, EventHandler delTarget, object objOwner, string sType, string sName, object objTag)
        {
            ToolStripItem tsiReturn = null;
            string sText = rowLayout.IsNull("Text") ? string.Empty : rowLayout["Text"].ToString();
            Image imgIcon = null;
            // Without a library icon the layout stays ImageAboveText.
            var tir = TextImageRelation.ImageAboveText;
            if (!rowLayout.IsNull("ImageLibraryKey") && !rowLayout.IsNull("ImageLibrarySize"))
            {
                enIconSize size = (enIconSize)Conversions.ToUShort(rowLayout["ImageLibrarySize"]);
                string sKey = Conversions.ToString(rowLayout["ImageLibraryKey"]);
                tir = (size == enIconSize.Size16x16 ? TextImageRelation.ImageBeforeText : TextImageRelation.ImageAboveText);
                imgIcon = absIconManager.Current.GetSingleResourceImage(sKey, size, false);
            }

            // A split button gets both the click handler for its button part and the owner's
            // opening callback for its drop-down part.
            if (sType.Contains("Split"))
            {
                EventHandler delDefault = priGetDefaultClickEvent(delTarget, RuntimeHelpers.GetObjectValue(objOwner));
                EventHandler delDropDownOpening = priGetDefaultOpeningEvent(RuntimeHelpers.GetObjectValue(objOwner));
                var _with7 = ((ToolStripSplitButton)(tsiReturn = new ToolStripSplitButton(sText, imgIcon, delDefault, sName)));
                if (delDropDownOpening != null)
                {
                    _with7.DropDownOpening += delDropDownOpening;
                }
            }
            else if (sType.Contains("DropDown"))
            {
                EventHandler delDropDownOpening = priGetDefaultOpeningEvent(RuntimeHelpers.GetObjectValue(objOwner));
                // A drop-down button has no click action of its own, only the opening callback.
                var _with8 = ((ToolStripDropDownButton)(tsiReturn = new ToolStripDropDownButton(sText, imgIcon, null, sName)));
                if (delDropDownOpening != null)
                {
                    _with8.DropDownOpening += delDropDownOpening;
                }
            }
            else
            {
                // Any other button type becomes a plain ToolStripButton that can keep a checked
                // state from the row.
                EventHandler delDefault = priGetDefaultClickEvent(delTarget, RuntimeHelpers.GetObjectValue(objOwner));
                tsiReturn = new ToolStripButton(sText, imgIcon, delDefault, sName);
                ((ToolStripButton)tsiReturn).Checked = Conversions.ToBoolean(rowLayout["Checked"]);
                ((ToolStripButton)tsiReturn).CheckOnClick = Conversions.ToBoolean(rowLayout["CheckOnClick"]);
            }

            if (tsiReturn != null)
            {
                tsiReturn.TextImageRelation = tir;
            }

            return tsiReturn;
        }

        /// <summary>
        /// Builds a non-link label with the row's text and icon; it never gets a click handler, and
        /// the handler and owner arguments are unused.
        /// </summary>
        private static ToolStripLabel priCreateSingleToolStripLabel(DataRow rowLayout, EventHandler delTarget, object objOwner, string sType, string sName, object objTag)
        {
            var sText = rowLayout.IsNull("Text") ? string.Empty : rowLayout["Text"].ToString();
            Image imgIcon = null;
            var tir = TextImageRelation.ImageAboveText;
            if (!rowLayout.IsNull("ImageLibraryKey") && !rowLayout.IsNull("ImageLibrarySize"))
            {
                var size = (enIconSize)Conversions.ToUShort(rowLayout["ImageLibrarySize"]);
                var sKey = Conversions.ToString(rowLayout["ImageLibraryKey"]);
                tir = (size == enIconSize.Size16x16 ? TextImageRelation.ImageBeforeText : TextImageRelation.ImageAboveText);
                imgIcon = absIconManager.Current.GetSingleResourceImage(sKey, size, false);
            }
            // The false argument makes it a plain label, not a link, and the null argument means
            // no click handler.
            return new ToolStripLabel(sText, imgIcon, false, null, sName) { TextImageRelation = tir };
        }

        /// <summary>
        /// Builds a text box with the row's text as its initial contents, using the percentage
        /// variant when the type asks for it and a size value is present.
        /// </summary>
        private static ToolStripTextBox priCreateSingleToolStripTextBox(DataRow rowLayout, EventHandler delTarget, object objOwner, string sType, string sName, object objTag)
        {
            ToolStripTextBox tstbReturn = null;
            string sText = rowLayout.IsNull("Text") ? string.Empty : rowLayout["Text"].ToString();
            if (sType.Contains("Percentuage") && !rowLayout.IsNull("ImageLibrarySize"))
            {
                // The size column holds a whole percentage, so 50 becomes 0.5.
                float value = Conversions.ToSingle(rowLayout["ImageLibrarySize"]) / 100f;
                tstbReturn = new ToolStripPercentuageTextBox(sName);
                var _with9 = ((ToolStripPercentuageTextBox)tstbReturn);
                _with9.Percentuage = value;
                // Overflow Never keeps the box on the strip instead of moving it into the overflow
                // menu.
                _with9.Overflow = ToolStripItemOverflow.Never;
            }
            else
            {
                tstbReturn = new ToolStripTextBox(sName);
            }

            if (tstbReturn != null)
            {
                tstbReturn.Text = sText;
            }

            return tstbReturn;
        }

        /// <summary>
        /// Returns a handler that refreshes edit states each time the menu opens, but only for an
        /// ISupportsEdit owner when at least one item has a numeric Tag.
        /// </summary>
        private static CancelEventHandler priGetDefaultEditOpeningEvent(ToolStripItem[] items, object objOwner)
        {
            CancelEventHandler delOpening = null;
            try
            {
                if (objOwner != null && objOwner is ISupportsEdit && items != null && items.Length > 0)
                {
                    bool bCommands = false;
                    foreach (ToolStripItem tsi in items)
                    {
                        if (tsi.Tag != null && Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(tsi.Tag)))
                        {
                            bCommands = true;
                            break;
                        }
                    }

                    // Without any command-tagged item there is nothing to refresh, so no handler
                    // is returned.
                    if (bCommands)
                    {
                        // The lambda captures the items array and the owner, so each opening reads
                        // the owner's current Can* flags.
                        delOpening = (object sender, CancelEventArgs e) => EnableEditCommands(items, (ISupportsEdit)objOwner);
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                delOpening = null;
                ProjectData.ClearProjectError();
            }
            return delOpening;
        }

        /// <summary>
        /// Maps a numeric edit tag to a handler that calls the matching ISupportsEdit operation;
        /// tags with no operation, such as dividers, yield null so the caller's handler is used.
        /// </summary>
        private static EventHandler priGetDefaultEditClickEvent(object objTag, object objOwner)
        {
            EventHandler delDefaultEdit = null;
            try
            {
                if (objOwner != null && objOwner is ISupportsEdit && objTag != null && Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(objTag)))
                {
                    switch ((enMenuIndex)Conversions.ToInteger(objTag))
                    {
                        case enMenuIndex.Undo:
                            // Each handler checks its Can flag again at click time, because the
                            // enabled state set when the menu opened may no longer hold.
                            delDefaultEdit = (object sender, EventArgs e) =>
                                {
                                    if (((ISupportsEdit)objOwner).CanUndo == true)
                                    {
                                        ((ISupportsEdit)objOwner).Undo();
                                    }
                                };
                            break;
                        case enMenuIndex.Redo:
                            delDefaultEdit = (object sender, EventArgs e) =>
                                {
                                    if (((ISupportsEdit)objOwner).CanRedo == true)
                                    {
                                        ((ISupportsEdit)objOwner).Redo();
                                    }
                                };
                            break;
                        case enMenuIndex.Cut:
                            delDefaultEdit = (object sender, EventArgs e) =>
                                {
                                    if (((ISupportsEdit)objOwner).CanCut == true)
                                    {
                                        ((ISupportsEdit)objOwner).Cut();
                                    }
                                };
                            break;
                        case enMenuIndex.Copy:
                            delDefaultEdit = (object sender, EventArgs e) =>
                                {
                                    if (((ISupportsEdit)objOwner).CanCopy == true)
                                    {
                                        ((ISupportsEdit)objOwner).Copy();
                                    }
                                };
                            break;
                        case enMenuIndex.Paste:
                            delDefaultEdit = (object sender, EventArgs e) =>
                                {
                                    if (((ISupportsEdit)objOwner).CanPaste == true)
                                    {
                                        ((ISupportsEdit)objOwner).Paste();
                                    }
                                };
                            break;
                        case enMenuIndex.Delete:
                            delDefaultEdit = (object sender, EventArgs e) =>
                                {
                                    if (((ISupportsEdit)objOwner).CanDelete == true)
                                    {
                                        ((ISupportsEdit)objOwner).Delete();
                                    }
                                };
                            break;
                        case enMenuIndex.SelectAll:
                            delDefaultEdit = (object sender, EventArgs e) =>
                                {
                                    if (((ISupportsEdit)objOwner).CanSelectAll == true)
                                    {
                                        ((ISupportsEdit)objOwner).SelectAll();
                                    }
                                };
                            break;
                        case enMenuIndex.Properties:
                            delDefaultEdit = (object sender, EventArgs e) =>
                                {
                                    if (((ISupportsEdit)objOwner).CanShowProperties == true)
                                    {
                                        ((ISupportsEdit)objOwner).ShowProperties();
                                    }
                                };
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                delDefaultEdit = null;

                ProjectData.ClearProjectError();
            }
            return delDefaultEdit;
        }

        private static CancelEventHandler priGetDefaultDockOpeningEvent(ToolStripItem[] items, object objOwner)
        {
            return null;
        }

        /// <summary>
        /// Maps a numeric tag read as a DockState to a handler that changes the owner DockContent's
        /// state, or returns null when the owner is not a DockContent or the tag is not numeric.
        /// </summary>
        private static EventHandler priGetDefaultDockClickEvent(object objTag, object objOwner)
        {
            EventHandler delDefaultDock = null;
            try
            {
                if (objOwner != null && objOwner is DockContent && objTag != null && Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(objTag)))
                {
                    var dc = (DockContent)objOwner;
                    DockState dockState = (DockState)Conversions.ToInteger(objTag);
                    if (dockState == DockState.Float)
                    {
                        delDefaultDock = (object sender, EventArgs e) => dc.DockState = DockState.Float;
                    }
                    else if (dockState >= DockState.DockTopAutoHide && dockState <= DockState.DockRightAutoHide)
                    {
                        // Choosing any auto-hide entry restores the content's ShowHint state,
                        // which takes it out of auto-hide.
                        delDefaultDock = (object sender, EventArgs e) => dc.DockState = dc.ShowHint;
                    }
                    else if (dockState == DockState.Document)
                    {
                        delDefaultDock = (object sender, EventArgs e) => dc.DockState = DockState.Document;
                    }
                    else if (dockState >= DockState.DockTop && dockState <= DockState.DockRight)
                    {
                        // Choosing any docked-side entry switches the current docked side to its
                        // auto-hide form, for example DockLeft to DockLeftAutoHide; in any other
                        // state the click does nothing.
                        delDefaultDock = (object sender, EventArgs e) =>
                            {
                                switch (dc.DockState)
                                {
                                    case DockState.DockBottom:
                                        {
                                            dc.DockState = DockState.DockBottomAutoHide;
                                            break;
                                        }
                                    case DockState.DockTop:
                                        {
                                            dc.DockState = DockState.DockTopAutoHide;
                                            break;
                                        }
                                    case DockState.DockLeft:
                                        {
                                            dc.DockState = DockState.DockLeftAutoHide;
                                            break;
                                        }
                                    case DockState.DockRight:
                                        {
                                            dc.DockState = DockState.DockRightAutoHide;
                                            break;
                                        }
                                }
                            };
                    }
                    else if (dockState == DockState.Hidden)
                    {
                        // Hidden is reached through Hide, not by assigning DockState.
                        delDefaultDock = (object sender, EventArgs e) => dc.Hide();
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                delDefaultDock = null;
                ProjectData.ClearProjectError();
            }
            return delDefaultDock;
        }

        /// <summary>
        /// Returns the explicit handler when one is given; otherwise it returns a handler that
        /// forwards the item's Name and Tag to an ISupportContextMenuClick owner, or null.
        /// </summary>
        private static EventHandler priGetDefaultClickEvent(EventHandler delDefault, object objOwner)
        {
            var delReturn = delDefault;
            try
            {
                if (delDefault == null && objOwner is ISupportContextMenuClick)
                {
                    var scmc = (ISupportContextMenuClick)objOwner;
                    // The owner is captured at build time, so every click reports to the owner the
                    // menu was created for.
                    delReturn = (object sender, EventArgs e) =>
                         {
                             if (sender is ToolStripItem)
                             {
                                 var tsi = (ToolStripItem)sender;
                                 scmc.OnExecuteUICommand(RuntimeHelpers.GetObjectValue(sender), tsi.Name, RuntimeHelpers.GetObjectValue(tsi.Tag));
                             }
                         };
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                // On failure the explicit handler is returned unchanged.
                delReturn = delDefault;
                ProjectData.ClearProjectError();
            }
            return delReturn;
        }

        /// <summary>
        /// Returns a drop-down opening handler that forwards the item's Name and Tag to an
        /// ISupportContextMenuClickAndOpening owner, or null for any other owner, so the owner can
        /// fill or adjust the submenu before it shows.
        /// </summary>
        private static EventHandler priGetDefaultOpeningEvent(object objOwner)
        {
            EventHandler delReturn = null;
            try
            {
                if (objOwner is ISupportContextMenuClickAndOpening)
                {
                    var scmco = (ISupportContextMenuClickAndOpening)objOwner;
                    delReturn = (object sender, EventArgs e) =>
                         {
                             if (sender is ToolStripItem)
                             {
                                 var tsi = (ToolStripItem)sender;
                                 scmco.OnDropDownOpeningUICommand(RuntimeHelpers.GetObjectValue(sender), tsi.Name, RuntimeHelpers.GetObjectValue(tsi.Tag));
                             }
                         };
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                delReturn = null;
                ProjectData.ClearProjectError();
            }
            return delReturn;
        }
    }
}
