Partial Class frmDocCartello
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements Jallavik.Framework.UI.Menu.ISupportsEdit

    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tvStruttura As System.Windows.Forms.TreeView
    Friend WithEvents barStruttura As System.Windows.Forms.ToolStrip
    Friend WithEvents buTreeLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents buTreeUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents buTreeDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents buTreeRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents sepTree001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents barTitolo As System.Windows.Forms.ToolStrip
    Friend WithEvents labCodice As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtCodice As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents labTitolo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtTitolo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents buTreeTools As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuToolsOrdina As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepTools001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents sepTools002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsTipoNumerazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNumeri123 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep010 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNumeriABCLower As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNumeriABCUpper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNumeriRomaUpper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep020 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNumeriRomaLower As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panOggetto As System.Windows.Forms.SplitContainer
    Friend WithEvents panAnteprimaNote As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comFormato As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents labFormato As System.Windows.Forms.Label
    Friend WithEvents panEditor As System.Windows.Forms.Panel
    Friend WithEvents panAnteprima As System.Windows.Forms.Panel
    Friend WithEvents picAnteprima As System.Windows.Forms.PictureBox
    Friend WithEvents panPicture As System.Windows.Forms.Panel
    Friend WithEvents picOggetto As System.Windows.Forms.PictureBox
    Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bsLocaleStato As System.Windows.Forms.BindingSource
    Friend WithEvents buTreeNew As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuNewCapitoloAfter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewCapitoloInto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewCapitoloBefore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewSep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewCartelloAfter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewCartelloInto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewCartelloBefore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewSep002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewAva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panStruttura As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labRaccolta As System.Windows.Forms.Label
    Friend WithEvents comRaccolta As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents mnuNewRaccolta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewSep000 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents comStato As Jallavik.Framework.UI.ComboBoxes.ucComboBox
End Class
