' The designer half of a document form: its Dispose override releases the designer component
' container before the frmDoc base cleanup, and it declares the WithEvents toolbar, menu, panel,
' label and binding-source controls. It also holds private state for the selected tree node and
' rows, a second node, a results table and file-sharing and BLOB helpers. Nothing in this part
' assigns those fields, so they start as Nothing, zero or False.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.InfoMessages
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Dialogs
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Macchine.Reports
Imports Jallavik.Framework.UI.Editors
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Framework.Core
Imports Jallavik.Macchine.Datagrams

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<CALVIVANWindow("norCartello.doc", False)>
Partial Public Class frmDocCartello
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements ISupportsEdit

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from finalization and managed components must
        ' not be touched; components stays Nothing unless the designer created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class cleanup runs on both paths, even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents labStato As System.Windows.Forms.Label
    ''' <summary>
    ''' Because these fields are WithEvents, any Handles clause naming them binds automatically, and
    ''' it rebinds if a field is reassigned.
    ''' </summary>
    Friend WithEvents barPicture As System.Windows.Forms.ToolStrip
    Friend WithEvents buPictureChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents buPictureSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents sepPicture001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buPictureDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents sepPicture002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buPicturePreview As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuPicturePreviewChange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPicturePreviewDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panPictureMain As System.Windows.Forms.Panel
    Friend WithEvents bsLocaleStato2 As System.Windows.Forms.BindingSource
    Friend WithEvents mnuToolsChangeFormato As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsChangeStato As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMoveTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMoveToNewRaccolta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepTools003 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bsRiepilogoRaccolte As System.Windows.Forms.BindingSource

    Private nNodoClipboard As clNodoCartello

    Private snPercentToolBar As Single

    Private panFSInfo As ToolStripStatusLabel
    Private sRaccoltaDefault As String
    Private tableRiepilogoRaccolte As DataTable

    ''' <summary>
    ''' Both flags share one declaration and start False.
    ''' </summary>
    Private boEnableControls, boIsTreeModi As Boolean
    Private nSelectedNode As clNodoCartello
    Private rowSelectedCartello As cemfuDataSet.norCartelloRow
    ''' <summary>
    ''' Both selection rows are strongly typed rows from cemfuDataSet and start as Nothing.
    ''' </summary>
    Private rowSelectedBLOB As cemfuDataSet.fraBLOBRow

    Private cFSProfile As clFileSharingProfile
    Private cBlobManager As clBLOBMan

End Class
