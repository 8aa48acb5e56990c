' Builds the technical-file document window, a form derived from frmDoc whose layout is created by
' InitializeComponent in another part of this partial class. The constructor sets the layout order
' of the main panel and the two bars. It then creates the grdPro list in code and places it in the
' notes preview table, gives the structure tree the shared 16x16 icon library, and adds a File
' Sharing label to the status bar. The fields here hold per-window state that the other parts of
' the class share.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Store
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.DB
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Meta
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.List

Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.App
Imports Jallavik.Macchine.Core.Files
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.DataObjects
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.Report
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Doc

Imports Jallavik.Framework.Exceptions
Imports System.Security.Cryptography.X509Certificates
Imports System.Data.SqlClient
Imports System.ComponentModel

Imports System
Imports System.IO
Imports System.Drawing
Imports System.Diagnostics

Partial Public Class frmDocFascicoloTecnico
  Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

#Region " Variabili di istanza "
  Private cBlob As New clBLOBMan
  ''' <summary>
  ''' Declared WithEvents so that Handles clauses elsewhere in the class can attach to this
  ''' process's events.
  ''' </summary>
  Private WithEvents proResource As New Process
  Private rtfEditorNote As New rtfEditor
  Private sCI As String = String.Empty
  '
  '-- Variabili relative API
  '
  Private boEnableControls As Boolean = True
  Private boIsTreeModi As Boolean = False
  '
  Private gGUIDP_Progetto As Guid = Guid.Empty
  Private gGUIDP_Azienda As Guid = Guid.Empty
  '
  Private gGUIDSelected As Guid = Guid.Empty
  '
#End Region

#Region " Codice generato da Jallavik "
  ''' <summary>
  ''' The order matters: InitializeComponent must run first, because every later step reads or
  ''' changes controls that it creates.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    'Chiamata richiesta da Progettazione Windows Form.
    InitializeComponent()
    ' Mono lays a tool strip text box out at its text box's preferred width, which is 0 while it is empty:
    ' the code and title boxes keep the widths of the window's layout
    For Each txt As ToolStripTextBox In New ToolStripTextBox() {Me.txtCodice, Me.txtTitolo}
        txt.TextBox.MinimumSize = New Drawing.Size(CType(New System.ComponentModel.ComponentResourceManager(GetType(frmDocFascicoloTecnico)).GetObject(txt.Name & ".Size"), Drawing.Size).Width, 0)
    Next

    'Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
    Me.Controls.SetChildIndex(Me.panMain, 0)
    ' A lower child index is nearer the front of the z-order, and docking lays out controls from
    ' the highest index down. barMenu (2) and barMain (1) therefore claim their edges before
    ' panMain (0) takes the space that is left.
    Me.Controls.SetChildIndex(Me.barMain, 1)
    Me.Controls.SetChildIndex(Me.barMenu, 2)

    ' The ratio is taken from the designer widths, for example 300 / 600 = 0.5, so that the title
    ' box can later be kept at the same share of the bar.
    snPercentToolBar = CType(txtTitolo.Width / barTitolo.Width, Single)

    ' An RTF document with one empty justified Tahoma paragraph, with Environment.NewLine between
    ' its groups.
    sEmptyRTF = "{\rtf1\ansi\ansicpg1252\deff0\deflang1040{\fonttbl{\f0\fnil\fcharset0 Tahoma;}}" + System.Environment.NewLine + "{\*\generator CEM4;}\viewkind4\uc1\pard\qj\f0\fs16\par" + System.Environment.NewLine + "}"

    ' grdPro is built here rather than by the designer, so every property it needs is set
    ' explicitly below.
    Me.grdPro = New Framework.UI.List.ucDataListView

    ' BeginInit and EndInit bracket the property changes, so the list applies them as one batch
    ' after EndInit.
    DirectCast(Me.grdPro, System.ComponentModel.ISupportInitialize).BeginInit()
    ' The panel is a table layout, so the list goes into column 2, row 0, and Dock Fill below
    ' makes it fill that cell.
    Me.panAnteprimaNote.Controls.Add(Me.grdPro, 2, 0)
    '
    'grdPro
    '
    DirectCast(Me.grdPro, Control).Name = ("grdPro")
    DirectCast(Me.grdPro, ucBaseDataListView).AllowWordWrap = False
    Me.grdPro.BindingSourceFilter = Nothing
    DirectCast(Me.grdPro, ListView).BorderStyle = BorderStyle.None
    DirectCast(Me.grdPro, ucBaseDataListView).ColumnCheckVisible = False
    DirectCast(Me.grdPro, ucBaseDataListView).ColumnIconVisible = False
    DirectCast(Me.grdPro, ucBaseDataListView).ColumnRadioVisible = False
    ' With both DataMember and DataSource left empty, the list starts with no data until a source
    ' is bound elsewhere.
    DirectCast(Me.grdPro, BrightIdeasSoftware.DataListView).DataMember = Nothing
    DirectCast(Me.grdPro, BrightIdeasSoftware.DataListView).DataSource = Nothing
    DirectCast(Me.grdPro, Control).Dock = DockStyle.Fill
    DirectCast(Me.grdPro, ListView).FullRowSelect = True
    DirectCast(Me.grdPro, ListView).GridLines = False
    DirectCast(Me.grdPro, ListView).HideSelection = False
    DirectCast(Me.grdPro, ListView).MultiSelect = False
    DirectCast(Me.grdPro, Control).Name = "grdPro"
    DirectCast(Me.grdPro, ucBaseDataListView).Overlay = Nothing
    ' The ObjectListView renderers, tints and custom selection colours set below all depend on
    ' owner drawing.
    DirectCast(Me.grdPro, ListView).OwnerDraw = True
    ' Rows are identified by their GUID column.
    Me.grdPro.PrimaryKeyName = "GUID"
    DirectCast(Me.grdPro, BrightIdeasSoftware.ObjectListView).SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
    ' An alpha of 15 out of 255 keeps the tint of the selected column very faint.
    DirectCast(Me.grdPro, BrightIdeasSoftware.ObjectListView).SelectedColumnTint = Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
    DirectCast(Me.grdPro, BrightIdeasSoftware.ObjectListView).ShowCommandMenuOnRightClick = True
    DirectCast(Me.grdPro, ucBaseDataListView).TableLayout = String.Empty
    DirectCast(Me.grdPro, BrightIdeasSoftware.ObjectListView).TintSortColumn = True
    DirectCast(Me.grdPro, ListView).UseCompatibleStateImageBehavior = False
    DirectCast(Me.grdPro, BrightIdeasSoftware.ObjectListView).UseCustomSelectionColors = True
    DirectCast(Me.grdPro, BrightIdeasSoftware.ObjectListView).UseFiltering = True
    DirectCast(Me.grdPro, BrightIdeasSoftware.ObjectListView).View = View.Details

    DirectCast(Me.grdPro, System.ComponentModel.ISupportInitialize).EndInit()

    ' Tree nodes take their image indexes from the application's shared 16x16 icon library, not
    ' from a form-local ImageList.
    Me.tvStruttura.ImageList = absIconManager.Current.Library(enIconSize.Size16x16)

    ' Layout is suspended while the new label is added, then resumed and forced once, so the bar
    ' is not rearranged step by step.
    Me.barStatus.SuspendLayout()

    Me.panFSInfo = New ToolStripStatusLabel

    Me.panFSInfo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
    Me.panFSInfo.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
    Me.panFSInfo.Image = My.Resources.FileSharings16
    ' When this status strip is merged into another ToolStrip, the label is inserted at position 2
    ' of the target instead of being appended.
    Me.panFSInfo.MergeAction = System.Windows.Forms.MergeAction.Insert
    Me.panFSInfo.MergeIndex = 2
    Me.panFSInfo.Text = "File Sharing"
    Me.panFSInfo.Name = "panFileSharing"
    Me.panFSInfo.Visible = True

    Me.barStatus.Items.Add(panFSInfo)
    Me.barStatus.ResumeLayout(True)

    Me.barStatus.PerformLayout()
  End Sub
#End Region

End Class
