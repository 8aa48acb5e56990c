' Declares the controls and working fields of a Windows Forms form, Form1, as one part of a
' partial class that the compiler merges with every other declaration of the same class. The
' Designer-generated attribute marks the class for the Windows Forms designer. ComVisible(True)
' exposes instances to COM, which the WebBrowser control requires of any object assigned to its
' ObjectForScripting property. The PermissionSet attribute demands full trust from callers under
' code access security. Control fields are declared WithEvents so that methods of the class can
' attach to their events through Handles clauses. Plain Private fields at the end hold data
' objects, bindings and helpers that have no designer representation.
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Runtime.Serialization.Formatters.Binary
Imports HTML
Imports System.Windows.Forms.DataVisualization.Charting
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.RTF
Imports System.Data.Linq.SqlClient
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Device
Imports Jallavik.Framework.UI.PropertyTree
Imports Jallavik.Framework.UI.Grid
Imports Jallavik.Macchine.Core.UI.Tree
Imports Aga.Controls.Tree
Imports System.Security.Permissions
Imports System.CodeDom.Compiler
Imports Jallavik.Framework.Core.Logging
Imports Jallavik.Macchine.Icons
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports Jallavik.Framework.Core.Crypto
Imports Jallavik.Framework.Core.FileWriter
Imports MALibrary.Problemi
Imports Jallavik.Framework.UI.HtmlRenderer.WinForms
Imports Jallavik.Framework.Core.Nduja
Imports Jallavik.Framework.UI.Nduja.Legacy
Imports Jallavik.Framework.UI.migration
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework.Result
Imports Jallavik.Framework.Extensions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<System.Runtime.InteropServices.ComVisible(True)>
<PermissionSetAttribute(SecurityAction.Demand, Name:="FullTrust")>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A WithEvents field re-wires its Handles clauses whenever it is reassigned: handlers detach
    ''' from the old instance and attach to the new one. Setting a field to Nothing therefore
    ''' silences its handlers without touching the control itself.
    ''' </summary>
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents UcGrid1 As Jallavik.Framework.UI.Grid.ucGrid
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ObjectListView DataListView grids build their columns and rows from whatever is set as their
    ''' DataSource, so their contents follow the bound data rather than manual item adds.
    ''' </summary>
    Friend WithEvents grdMacchine As BrightIdeasSoftware.DataListView
    Friend WithEvents grdProgettoPadre As BrightIdeasSoftware.DataListView
    ''' <summary>
    ''' A BindingSource sits between a data source and the controls bound to it and keeps one
    ''' current position. All controls bound through the same BindingSource move together when that
    ''' position changes.
    ''' </summary>
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents BindingSource2 As System.Windows.Forms.BindingSource
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents BindingSource3 As System.Windows.Forms.BindingSource
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents grdCheck As Jallavik.Framework.UI.List.ucDataListView
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents txtDeconvertiOut As System.Windows.Forms.TextBox
    Friend WithEvents buDeconverti As System.Windows.Forms.Button
    Friend WithEvents txtConvertiOut As System.Windows.Forms.TextBox
    Friend WithEvents buConverti As System.Windows.Forms.Button
    Friend WithEvents txtIV As System.Windows.Forms.TextBox
    Friend WithEvents txtTesto As System.Windows.Forms.TextBox
    Friend WithEvents txtKey As System.Windows.Forms.TextBox
    Friend WithEvents buEsporta As System.Windows.Forms.Button
    Friend WithEvents buImporta As System.Windows.Forms.Button
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents Button13 As System.Windows.Forms.Button
    ''' <summary>
    ''' TreeViewAdv draws each node through the node controls in its NodeControls collection. The
    ''' state icon and text box below each render one aspect of a node and raise their own events.
    ''' </summary>
    Friend WithEvents TV As Aga.Controls.Tree.TreeViewAdv
    Friend WithEvents NodeStateIcon1 As Aga.Controls.Tree.NodeControls.NodeStateIcon
    Friend WithEvents NodeTextBox1 As Aga.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' These are CheckBoxes, not RadioButtons, so checking one never clears another. Contradictory
    ''' style pairs, such as OkOnly with YesNo or DefaultButton1 with DefaultButton3, can all be
    ''' checked at the same time.
    ''' </summary>
    Friend WithEvents cheMsgBoxRTLReading As System.Windows.Forms.CheckBox
    Friend WithEvents cheMsgBoxRight As System.Windows.Forms.CheckBox
    Friend WithEvents cheMsgBoxSetForeground As System.Windows.Forms.CheckBox
    Friend WithEvents cheMsgBoxHelp As System.Windows.Forms.CheckBox
    Friend WithEvents cheSystemModal As System.Windows.Forms.CheckBox
    Friend WithEvents cheDefaultButton3 As System.Windows.Forms.CheckBox
    Friend WithEvents cheDefaultButton2 As System.Windows.Forms.CheckBox
    Friend WithEvents cheFatalException As System.Windows.Forms.CheckBox
    Friend WithEvents cheInformation As System.Windows.Forms.CheckBox
    Friend WithEvents cheExclamation As System.Windows.Forms.CheckBox
    Friend WithEvents cheQuestion As System.Windows.Forms.CheckBox
    Friend WithEvents cheCritical As System.Windows.Forms.CheckBox
    Friend WithEvents cheRetryCancel As System.Windows.Forms.CheckBox
    Friend WithEvents cheYesNo As System.Windows.Forms.CheckBox
    Friend WithEvents cheYesNoCancel As System.Windows.Forms.CheckBox
    Friend WithEvents cheAbortRetryIgnore As System.Windows.Forms.CheckBox
    Friend WithEvents cheOkCancel As System.Windows.Forms.CheckBox
    Friend WithEvents cheDefaultButton1 As System.Windows.Forms.CheckBox
    Friend WithEvents cheOkOnly As System.Windows.Forms.CheckBox
    Friend WithEvents cheApplicationModal As System.Windows.Forms.CheckBox
    Friend WithEvents txtTitleWIN As System.Windows.Forms.TextBox
    Friend WithEvents txtPrompt As System.Windows.Forms.TextBox
    Friend WithEvents txtTitlePrompt As System.Windows.Forms.TextBox
    Friend WithEvents buMostra As System.Windows.Forms.Button
    Friend WithEvents txtButtons As System.Windows.Forms.TextBox
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread through the message loop. Tick handlers
    ''' can touch controls directly, but any long work inside them freezes the form until they
    ''' return.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents buSearch As System.Windows.Forms.Button
    Friend WithEvents labStatus As System.Windows.Forms.Label
    ''' <summary>
    ''' The WebBrowser control hosts the Internet Explorer engine and must be driven from the STA
    ''' thread that created it.
    ''' </summary>
    Friend WithEvents webSearch As System.Windows.Forms.WebBrowser
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    ''' <summary>
    ''' OpenFileDialog.FileName is only meaningful after ShowDialog returns DialogResult.OK. After a
    ''' cancel it keeps whatever value it held before.
    ''' </summary>
    Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents buEnsure As System.Windows.Forms.Button
    Friend WithEvents txtGUID As System.Windows.Forms.TextBox
    Friend WithEvents txtOggetto As System.Windows.Forms.TextBox
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents pt As Jallavik.Framework.UI.PropertyTree.PropertyTree
    Friend WithEvents ppPane1 As Jallavik.Framework.UI.PropertyTree.PropertyPane
    Friend WithEvents ppPane2 As Jallavik.Framework.UI.PropertyTree.PropertyPane
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents ppPane3 As Jallavik.Framework.UI.PropertyTree.PropertyPane
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents UcHeaderPanel1 As Jallavik.Framework.UI.ucHeaderPanel
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents bar11 As System.Windows.Forms.ToolStrip
    Friend WithEvents comSelPro As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents buINIT As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    ''' <summary>
    ''' This second tree is set up for columns. Each TreeColumn is a column header, and each node
    ''' control is drawn inside the column given by its ParentColumn. colStateIco uses
    ''' NodeStateIconAdv from the Macchine tree namespace rather than the stock NodeStateIcon used
    ''' by TV.
    ''' </summary>
    Friend WithEvents tvTest As Aga.Controls.Tree.TreeViewAdv
    Friend WithEvents colStateIco As Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeStateIconAdv
    Friend WithEvents colText As Aga.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents colExp As Aga.Controls.Tree.NodeControls.ExpandingIcon
    Friend WithEvents colMoreData As Aga.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents colFirst As Aga.Controls.Tree.TreeColumn
    Friend WithEvents colSecond As Aga.Controls.Tree.TreeColumn
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents txtJSONText As System.Windows.Forms.TextBox
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents buShowTooltip As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    ''' <summary>
    ''' The Ver controls come in pairs of label, check box and button per item (CRCx64, CRCx86,
    ''' CHANGELOGen), plus shared output, date and production controls. Keep the names parallel when
    ''' adding an item so that its trio stays recognisable.
    ''' </summary>
    Friend WithEvents buVerCRCAny As System.Windows.Forms.Button
    Friend WithEvents labVerCRCx64 As System.Windows.Forms.Label
    Friend WithEvents cheVerCRCx64 As System.Windows.Forms.CheckBox
    Friend WithEvents buVerCRCx64 As System.Windows.Forms.Button
    Friend WithEvents labVerCHANGELOGen As System.Windows.Forms.Label
    Friend WithEvents cheVerCHANGELOGen As System.Windows.Forms.CheckBox
    Friend WithEvents labVerCRCx86 As System.Windows.Forms.Label
    Friend WithEvents cheVerCRCx86 As System.Windows.Forms.CheckBox
    Friend WithEvents buVerDATA_RILASCIO As System.Windows.Forms.Button
    Friend WithEvents buVerCRCx86 As System.Windows.Forms.Button
    Friend WithEvents txtVerOutput As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These RadioButtons are mutually exclusive only among siblings in the same container. Moving
    ''' one into another panel breaks that grouping.
    ''' </summary>
    Friend WithEvents opiVerDel As System.Windows.Forms.RadioButton
    Friend WithEvents opiVerEdi As System.Windows.Forms.RadioButton
    Friend WithEvents opiVerAdd As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' FolderBrowserDialog reports its choice through SelectedPath, which is valid only after an OK
    ''' result.
    ''' </summary>
    Friend WithEvents diaFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents opiVerGET As System.Windows.Forms.RadioButton
    Friend WithEvents buVerConvertDate As System.Windows.Forms.Button
    Friend WithEvents cheVerProd As System.Windows.Forms.CheckBox
    Friend WithEvents X64ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents comBanner As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The TestP12 controls mix ToolStrip-hosted items (ToolStripTextBox, ToolStripComboBox,
    ''' ToolStripLabel) with ordinary controls in a TableLayoutPanel. The ToolStrip items are
    ''' components rather than Controls, so they do not appear in any Controls collection and cannot
    ''' take a Binding directly.
    ''' </summary>
    Friend WithEvents panTestP12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents barTestP12 As System.Windows.Forms.ToolStrip
    Friend WithEvents txtTestP12a As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents comTestP12a As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents labTestP12c As System.Windows.Forms.Label
    Friend WithEvents txtTestP12b As System.Windows.Forms.TextBox
    Friend WithEvents labTestP12d As System.Windows.Forms.Label
    Friend WithEvents comTestP12b As System.Windows.Forms.ComboBox
    Friend WithEvents labTestP12e As System.Windows.Forms.Label
    Friend WithEvents dtTestP12a As System.Windows.Forms.DateTimePicker
    Friend WithEvents labTestP12f As System.Windows.Forms.Label
    Friend WithEvents txtTestP12c As System.Windows.Forms.TextBox
    Friend WithEvents labTestP12a As System.Windows.Forms.ToolStripLabel
    Friend WithEvents labTestP12b As System.Windows.Forms.ToolStripLabel
    Friend WithEvents comTestP12c As System.Windows.Forms.ComboBox
    Friend WithEvents buTestP12a As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPage15 As System.Windows.Forms.TabPage
    Friend WithEvents barPercentuage As System.Windows.Forms.ToolStrip
    Friend WithEvents buPercentuage As System.Windows.Forms.ToolStripButton
    Friend WithEvents buMsgBoxExtraInfoHtml As System.Windows.Forms.Button
    Friend WithEvents buNdjSave As System.Windows.Forms.Button
    Friend WithEvents buNdjLoad As System.Windows.Forms.Button

    ''' <summary>
    ''' The Private fields from here on are not WithEvents, so Handles clauses cannot target them.
    ''' Their events can only be reached with AddHandler, and such handlers must be removed with
    ''' RemoveHandler before replacement.
    ''' </summary>
    Private dsTest As Jallavik.Macchine.Datasets.cemfuDataSet
    ''' <summary>
    ''' DateTime is a value type, so this field starts as DateTime.MinValue rather than Nothing. A
    ''' check for Nothing cannot tell whether it has been assigned.
    ''' </summary>
    Private dtTest As DateTime
    ''' <summary>
    ''' A typed row from the generated cemfuDataSet. Its typed column properties throw
    ''' StrongTypingException when read while the underlying column holds DBNull, so test with the
    ''' generated IsXxxNull methods first.
    ''' </summary>
    Private row As Jallavik.Macchine.Datasets.cemfuDataSet.MacchinaRow
    ''' <summary>
    ''' A Binding links one control property to one data member. Adding a second Binding for the
    ''' same property of the same control raises an ArgumentException, so an old one must leave the
    ''' control's DataBindings before it is replaced.
    ''' </summary>
    Private bnd1 As System.Windows.Forms.Binding
    Private bnd2 As System.Windows.Forms.Binding
    Private bndTestP12 As System.Windows.Forms.Binding
    ''' <summary>
    ''' Held apart from the designer BindingSources above, so its data source and position are
    ''' independent of theirs.
    ''' </summary>
    Private bsTestP12 As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' Seven custom-paint fields, named to match txtTestP12a to c, comTestP12a to c and dtTestP12a.
    ''' All seven, including those paired with combo boxes and the date picker, are declared as
    ''' ucCustomPaintTextBox, so only members of that one type are available on each.
    ''' </summary>
    Private custxtTestP12a As Jallavik.Framework.UI.ucCustomPaintTextBox
    Private custxtTestP12b As Jallavik.Framework.UI.ucCustomPaintTextBox
    Private custxtTestP12c As Jallavik.Framework.UI.ucCustomPaintTextBox
    Private cuscomTestP12a As Jallavik.Framework.UI.ucCustomPaintTextBox
    Private cuscomTestP12b As Jallavik.Framework.UI.ucCustomPaintTextBox
    Private cuscomTestP12c As Jallavik.Framework.UI.ucCustomPaintTextBox
    Private cusdtTestP12a As Jallavik.Framework.UI.ucCustomPaintTextBox
    ''' <summary>
    ''' An HTML-capable tooltip type from the framework's HtmlRenderer WinForms namespace. Kept as a
    ''' field so the same instance, with its shown state, survives between separate event handler
    ''' calls.
    ''' </summary>
    Private tip As Jallavik.Framework.UI.HtmlRenderer.WinForms.HtmlToolTip
    ''' <summary>
    ''' Kept as a field rather than a local so that one instance can persist across separate handler
    ''' calls, such as those for buNdjSave and buNdjLoad.
    ''' </summary>
    Private cTasteSpicy As Jallavik.Framework.UI.Nduja.Legacy.clNdujaGUI

End Class
