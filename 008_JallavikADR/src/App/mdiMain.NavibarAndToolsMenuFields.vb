' Declares the fields for the form's navigation bar, MDI client controller and the menu items,
' separators and drop-down buttons for the View, Tools, Debug, news and online help entries. The
' class is a Windows Forms Form that also implements IGlobalLoggerExtendedListener. Every field is
' WithEvents, so any method of the class can bind to its events with a Handles clause.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.ADR.Reports
Imports Jallavik.ADR.Core
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework.Core.Log

Namespace App
Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form
    Implements IGlobalLoggerExtendedListener

    'Required by the Windows Form Designer

    Friend WithEvents Navibar As Jallavik.ADR.Core.UI.ucCassNavibar
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new instance detaches the Handles-bound
    ''' handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents controller As Jallavik.Framework.UI.MdiClientController
    Friend WithEvents mnuViewLocale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewLocaleIT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewLocaleEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewEvents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewPref As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewDebug As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewDebugManONU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewDebugLocalDataset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewDebugXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewDebugOther As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripDropDownButton raises DropDownItemClicked, which lets one handler serve several
    ''' items, while each ToolStripMenuItem field can also take its own Click handler.
    ''' </summary>
    Friend WithEvents tbrNews As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuNews01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNews02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNews03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpOnline1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpOnline2 As System.Windows.Forms.ToolStripMenuItem

#Region "Events"

#End Region

End Class
End Namespace
