' Declares a document form, derived from frmDoc and exposing ISupportsEdit, that holds the
' toolbar, menu, preview, editor-panel and file-dialog controls plus the private state its other
' partial-class code works with. The controls are Friend WithEvents fields so event handlers
' elsewhere in the class can attach through Handles clauses. Private fields keep the selected
' node, a one-node clipboard of clNodoFT, three typed rows from cemfuDataSet, the toolbar size
' share, a status label, an RTF string for an empty note, a default authorization and a
' file-sharing profile. Dispose releases the designer component container before handing off to
' the base form.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Text
Imports Jallavik.Framework.UI.Report
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.WinManager
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.DataForm
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Tree
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.Mail
Imports Jallavik.Macchine.Core.UI.Docs
Imports Jallavik.Macchine.Core.UI.ListViews
Imports Guifreaks.NavigationBar
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.ListViews
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports System.IO
Imports Jallavik.Framework.UI.Sharp.Viewer
Imports Aga.Controls.Tree
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.wfrFascicoloTecnico
Imports Jallavik.Macchine.Core.Files.Sharing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDocFascicoloTecnico
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements ISupportsEdit

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose (disposing True), not from a
        ' finalizer, and only if it was ever created, since the field stays Nothing otherwise.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case and comes last, so frmDoc still cleans up its own
        ' resources after this form's components are gone.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, reassigning any of these fields detaches handlers from the old control and
    ''' attaches them to the new one automatically.
    ''' </summary>
    Friend WithEvents txtCodice As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents labTitolo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtTitolo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents panOggetto As System.Windows.Forms.SplitContainer
    Friend WithEvents panAnteprimaNote As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panAnteprima As System.Windows.Forms.Panel
    Friend WithEvents picAnteprima As System.Windows.Forms.PictureBox
    Friend WithEvents labAnteprimaScegli As System.Windows.Forms.LinkLabel
    Friend WithEvents labAnteprimaDefault As System.Windows.Forms.LinkLabel
    Friend WithEvents picOggetto As System.Windows.Forms.PictureBox
    Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents barTipo As System.Windows.Forms.ToolStrip
    Friend WithEvents buNewResource As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents sep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buOpenResource As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuOpenRO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenRW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buSaveResource As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buDeleteResource As System.Windows.Forms.ToolStripButton
    Friend WithEvents panEditor As System.Windows.Forms.Panel
    Friend WithEvents diaSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuResPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buTreeNew As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuNewCapitoloAfter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewCapitoloInto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewCapitoloBefore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewSep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewDocAfter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewDocInto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewDocBefore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewSep002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsModello As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewAva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenOriRO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buOpenOriginal As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuOpenWith As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buDownload As System.Windows.Forms.ToolStripButton
    Friend WithEvents buTreeTools As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuToolsCapitoloFlag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsRequisitoFlag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolSep002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsHiddenFlag As System.Windows.Forms.ToolStripMenuItem

#Region " Declarations "

    ''' <summary>
    ''' Holds at most one node at a time and is Nothing until something is first copied or cut, so a
    ''' paste must check for Nothing first.
    ''' </summary>
    Private nNodoClipboard As clNodoFT       'Clipboard di dove vengono messi i nodi copiati o tagliati

    'Dataset ListView e dettaglio
    Private rowFT As Jallavik.Macchine.Datasets.cemfuDataSet.FascicoloTecnicoRow
    Private rowES As Jallavik.Macchine.Datasets.cemfuDataSet.docFTEsternoRow
    Private rowBLOB As Jallavik.Macchine.Datasets.cemfuDataSet.fraBLOBRow

#End Region

#Region " Open Resource "
#End Region

#Region " Size Managment "
    ''' <summary>
    ''' Percento assoluta che viene riservata alla Barra del Titolo e alla Barra dei Tools
    ''' </summary>
    Private snPercentToolBar As Single
#End Region

#Region " Note "

#End Region

#Region " Datalist "

#End Region


#Region " File sharing "

#End Region

#Region " Annotate File "

#End Region

#Region " Document Details "

#End Region

#Region " Callout "
    ''' <summary>
    ''' Not declared WithEvents and not among the designer fields, so any handler for its events has
    ''' to be attached with AddHandler.
    ''' </summary>
    Private panFSInfo As ToolStripStatusLabel
#End Region

#Region " Variabili "
    ''' <summary>
    ''' Starts as Nothing until assigned, so comparing a note against it before then will not match
    ''' an empty RTF document.
    ''' </summary>
    Private sEmptyRTF As String         'RTF che rappresenta la nota vuota
    Private cAutMin As clAutorizzazioneUtente   'Autorizzazionedi default della risorsa

    ''' <summary>
    ''' Stays Nothing while no node has been recorded as selected.
    ''' </summary>
    Private nSelectedNode As clNodoFT   'utilizzata per capire qual è il nodo selezionato

    Private cFSProfile As clFileSharingProfile

#End Region


End Class
