' Declares the designer-side half of the frmDocAS form, a frmDoc subclass that the CALVIVANWindow
' attribute ties to "docFTAS.doc". It implements editing support and a selection interface typed
' on docFTASSchedaVRRow. It holds toolbar buttons, drop-down menus and status labels. It also
' keeps the current selection, held as a node and as requirement, VR, card and document rows, plus
' RTF preview objects and a command table. Its only method, Dispose, frees the component container
' before the base form cleans up.
Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Core
Imports Jallavik.Framework.UI.Tabs
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Collections.Generic
Imports Jallavik.Macchine.Core.Users
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Datasets.cemfuDataSet.docFTASSchedaRow
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.Prints
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Forms.UI.Bars
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.Files.Sharing.Elements.Documenti


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<CALVIVANWindow("docFTAS.doc", False)> _
Partial Public Class frmDocAS
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements ISupportsEdit, IWinManagerReferenceWindow, IWinManagerReferenceSelection(Of docFTASSchedaVRRow)

    'Componente richiesta da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing is True), not from a
        ' finalizer; the Nothing check covers forms that never created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called in every case, so frmDoc's own cleanup runs whether or not a component container
        ' existed.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Declaring these controls WithEvents lets methods subscribe to their events through Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents buPrevious As ToolStripButton
    Private WithEvents buApp As ToolStripDropDownButton
    Private WithEvents buNext As ToolStripButton
    Private WithEvents buCon As ToolStripDropDownButton
    Private WithEvents buTecnico As ToolStripDropDownButton
    Private WithEvents buData As ToolStripDropDownButton
    Private WithEvents mnuApp001 As ToolStripMenuItem
    Private WithEvents mnuApp255 As ToolStripMenuItem
    Private WithEvents sepApp As ToolStripSeparator
    Private WithEvents mnuApp000 As ToolStripMenuItem
    Private WithEvents mnuCon001 As ToolStripMenuItem
    Private WithEvents mnuCon255 As ToolStripMenuItem
    Private WithEvents sepCon As ToolStripSeparator
    Private WithEvents mnuCon000 As ToolStripMenuItem
    Private WithEvents uRequisito As UI.Bars.ucCodiceTitoloToolStripItem
    Private WithEvents panSchedaDettagli As Panel
    Private WithEvents calDataScheda As UI.Bars.ucMonthCalendarToolStripItem
    Private WithEvents uFirmaMansioneTool As UI.Bars.ucTecnicoMansioneToolStripItem
    Private WithEvents mnuToolsSetAppSep As ToolStripSeparator
    Private WithEvents mnuToolsSetConSep As ToolStripSeparator
    Private WithEvents mnuVRRen As ToolStripMenuItem
    Private WithEvents mnuVRRenAll As ToolStripMenuItem
    Private WithEvents sepvlast As ToolStripSeparator
    Private WithEvents labCEN As Label
    Private WithEvents labCenelec As Label
    Private WithEvents labAltro As Label
    Private WithEvents txtNormeCENELEC As TextBox


    ''' <summary>
    ''' Has no initializer, so it is Nothing until assigned and must be created before items are
    ''' added.
    ''' </summary>
    Private lisIndexNodes As List(Of clNodoNorma)



#Region "docFTAS"
    'GridView

#End Region


    ''' <summary>
    ''' A Const is fixed at compile time, so every use of this format name shares the exact same
    ''' string.
    ''' </summary>
    Private Const CLIPFORMAT As String = "CEM475.docFTASSchedaVRRows"

    ''' <summary>
    ''' Unlike the controls above, these lack WithEvents, so their events can be wired only with
    ''' AddHandler, not Handles.
    ''' </summary>
    Private mnuFileExportField As ToolStripMenuItem
    Private mnuView As ToolStripMenuItem
    Private sepView01 As ToolStripSeparator
    Private mnuLayoutVertical As ToolStripMenuItem
    Private mnuLayoutHorizontal As ToolStripMenuItem
    Private mnuLayoutThree As ToolStripMenuItem
    Private sepView02 As ToolStripSeparator
    Private mnuViewPrevious As ToolStripMenuItem
    Private mnuViewNext As ToolStripMenuItem
    'Dropdown
    Private mnuLayoutVerticalDrop As ToolStripMenuItem
    Private mnuLayoutHorizontalDrop As ToolStripMenuItem
    Private mnuLayoutThreeDrop As ToolStripMenuItem

    Private tbrPictures As ToolStripButton


    Private tbrLayout As ToolStripDropDownButton

    Private panSchede As ToolStripStatusLabel

    Private panSchedeNonEsaminate As ToolStripStatusLabel
    Private panSchedeApplicabili As ToolStripStatusLabel

    Private panSchedeConformi As ToolStripStatusLabel
    Private panSchedeNonConformi As ToolStripStatusLabel
    Private panSchedeNonApplicabili As ToolStripStatusLabel


    Private panFSInfo As ToolStripStatusLabel


    ''' <summary>
    ''' All the selection and state fields from here on start as Nothing until something assigns
    ''' them, so readers must check for Nothing.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente


    Private nSelectedNode As clNodoNorma

    ''' <summary>
    ''' The selection is kept at several levels: the node, the requirement row, the VR row, the card
    ''' row and the document row.
    ''' </summary>
    Private rowSelectedReq As RequisitoRow

    Private rowSelectedVR As docFTASSchedaVRRow
    Private rowSelectedCard As docFTASSchedaRow

    Private rowSelectedDocument As cemfuDataSet.FascicoloTecnicoRow

    Private cFSProfile As clFileSharingProfile


    Private cRTFGenerator As clPreviewRTF
    Private cRTFInternal As RTF.ExtendedRichTextBox

    Private frmToolWindowVR As IWinManagerToolWindow

    Private panFirstPanelScheda As ToolStripStatusLabel

    ''' <summary>
    ''' Maps a string key to a handler; Dictionary.Add throws on a duplicate key and the indexer
    ''' throws on a missing one, so TryGetValue avoids the exception.
    ''' </summary>
    Private dicCommandDelegate As Dictionary(Of String, EventHandler(Of EventArgs))

End Class
