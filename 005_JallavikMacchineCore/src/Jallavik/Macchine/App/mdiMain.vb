' Declares the fields of the main MDI form: menu and toolbar items exposed as Friend WithEvents,
' the docking host, the frmPanelArchivio, frmPanelNormativa and frmPanelFileSharing panels, the
' user manager, the search controls and the auto-save task attributes. The form implements four
' interfaces, for the auto-updater listener, the global extended logger listener, the asynchronous
' Nduja check and the scheduler task target. For the events it takes from these sources and from
' the user manager, it keeps typed delegate fields. Keeping a handler in a field lets that same
' delegate instance be passed to RemoveHandler, because detaching needs a delegate equal to the
' one that was attached.
#Region " Option Stricts "

Option Explicit On
Option Strict On
Option Infer On

Imports Jallavik.Macchine.Core
#End Region

#Region " Imports "

Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater.Core.Events
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Core.Time.Scheduler.Attributes
Imports Jallavik.Framework.Core.Time.Scheduler.Interfaces
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Core.Events
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.Users
Imports Jallavik.DataObjects.Library.Interfaces

#End Region

Namespace Global.Jallavik.Macchine.App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form
    Implements IAutoUpdaterBaseListener
    Implements IGlobalLoggerExtendedListener
    Implements IAsyncNdujaCheckSupport
    Implements ITaskTarget

#Region " Delegates "

    ''' <summary>
    ''' The updater handlers carry the new value in their arguments: a Boolean here through
    ''' EventArgs(Of Boolean), and an enDownloaderState on the next field. Neither argument type has
    ''' a Cancel flag.
    ''' </summary>
    Private deleUpdatesAvailableChangedDelegate As UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean))
    Private deleUpdatesStateChangedEventDelegate As StateChangedEventHandler(Of EventArgs(Of enDownloaderState))
    ''' <summary>
    ''' Both Nduja handlers take cancellable arguments, so a handler can signal cancellation through
    ''' Cancel. The status handler also receives an enNdujaKeyStatus value, while the updates
    ''' handler gets only the plain cancel flag.
    ''' </summary>
    Private deleNdujaCheckStatusAsyncDelegate As NdujaCheckStatusAsyncCancelEventHandler(Of CancelEventArgs(Of enNdujaKeyStatus))
    Private deleNdujaCheckUpdatesAsyncDelegate As NdujaCheckUpdatesAsyncCancelEventHandler(Of CancelEventArgs)

#End Region

#Region " Controls "

    ''' <summary>
    ''' Container for components owned by the form; as a reference field it stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents fields let handlers be bound with Handles clauses. Assigning a different
    ''' control to one of these fields detaches those handlers from the old instance and attaches
    ''' them to the new one, so the fields should be replaced only through assignment.
    ''' </summary>
    Friend WithEvents mnuHelpSegnalazioni As ToolStripMenuItem
    Friend WithEvents mnuHelpTopic07 As ToolStripMenuItem
    Friend WithEvents txtSearch As ToolStripTextBox
    Friend WithEvents mnuFolderUpdate As ToolStripMenuItem
    Friend WithEvents mnuDisableUpdate As ToolStripMenuItem
    Friend WithEvents mnuToolManModelli As ToolStripMenuItem
    Friend WithEvents mnuViewTheme As ToolStripMenuItem
    Friend WithEvents mnuViewThemeDefault As ToolStripMenuItem
    Friend WithEvents mnuViewSep03 As ToolStripSeparator
    Friend WithEvents mnuViewThemeEditor As ToolStripMenuItem
    Friend WithEvents mnuToolManCheckList As ToolStripMenuItem
    Friend WithEvents mnuNewCheckList As ToolStripMenuItem
    Friend WithEvents mnuViewSep04 As ToolStripSeparator
    Friend WithEvents mnuViewArchivio As ToolStripMenuItem
    Friend WithEvents mnuViewNormativa As ToolStripMenuItem
    Friend WithEvents mnuViewCheckList As ToolStripMenuItem
    Friend WithEvents mnuViewFileSharing As ToolStripMenuItem
    Friend WithEvents mnuToolManFileSharing As ToolStripMenuItem
    Friend WithEvents buLocale As ToolStripDropDownButton
    Friend WithEvents mnuLocaleITA As ToolStripMenuItem
    Friend WithEvents mnuLocaleENG As ToolStripMenuItem
    Friend WithEvents mnuFileExportCEM As ToolStripMenuItem
    Friend WithEvents mnuFileImportCEM As ToolStripMenuItem
    Friend WithEvents mnuFileExportMacchina As ToolStripMenuItem
    Friend WithEvents mnuFileExportNorma As ToolStripMenuItem
    Friend WithEvents mnuFileImportMacchina As ToolStripMenuItem
    Friend WithEvents mnuFileImportNorma As ToolStripMenuItem
    Friend WithEvents mnuFileSep11 As ToolStripSeparator
    Friend WithEvents mnuFileExportCollection As ToolStripMenuItem
    Friend WithEvents mnuFileSep12 As ToolStripSeparator
    Friend WithEvents mnuFileImportCollection As ToolStripMenuItem
    ''' <summary>
    ''' Although its prefix suggests a panel, panUtente is a ToolStripDropDownButton, so it lives on
    ''' a ToolStrip and opens a drop-down when clicked, like buLocale.
    ''' </summary>
    Friend WithEvents panUtente As ToolStripDropDownButton
    Friend WithEvents mnuUserRelogin As ToolStripMenuItem
    Friend WithEvents mnuUserProperties As ToolStripMenuItem
    Friend WithEvents mnuToolTaskScheduler As ToolStripMenuItem
    Friend WithEvents mnuToolSep02 As ToolStripSeparator
    Friend WithEvents mnuToolManSchemi As ToolStripMenuItem
    Friend WithEvents mnuWindowClosedInSession As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuWindowClosedInSessionDummyItem As ToolStripMenuItem
    Friend WithEvents mnuWindowStoreCurrentSession As ToolStripMenuItem
    Friend WithEvents mnuViewTooltip As ToolStripMenuItem
    Friend WithEvents mnuViewTooltipNone As ToolStripMenuItem
    Friend WithEvents mnuViewTooltipSep01 As ToolStripSeparator
    Friend WithEvents mnuViewTooltipNormal As ToolStripMenuItem
    Friend WithEvents mnuViewTooltipDetails As ToolStripMenuItem
    Friend WithEvents mnuViewTooltipPictureAndDetails As ToolStripMenuItem

#End Region

#Region " Private Fields "

#Region " Members "

    ''' <summary>
    ''' Handler typed for ExtendedLogEventArgs from the extended logger. The next field is a
    ''' standard EventHandler whose EventArgs(Of String) delivers a single string with the cleared
    ''' notification.
    ''' </summary>
    Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)
    Private deleLogClearedDelegate As System.EventHandler(Of EventArgs(Of String))

    ''' <summary>
    ''' User manager.
    ''' </summary>
    Private cUserMan As UserMan
    ''' <summary>
    ''' Handler for exceptions reported through cUserMan; its CancelEventArgs(Of System.Exception)
    ''' carries the exception together with a Cancel flag the handler can set.
    ''' </summary>
    Private deleDefaultExceptionThrown As UserManExceptionThrownEventHandler(Of CancelEventArgs(Of System.Exception))

    ''' <summary>
    ''' Parent Dock panel.
    ''' </summary>
    Private cDockPanel As DockPanel

    ''' <summary>
    ''' Panel by module Archivio to handle the lock and save global application.
    ''' </summary>
    Private frmPanelArchivio As frmArchivio

    ''' <summary>
    ''' Panel by module  Normativa to handle the lock and save global application.
    ''' </summary>
    Private frmPanelNormativa As frmArchivio

    ''' <summary>
    ''' Panel by module  FileSharing to handle the lock and save global application.
    ''' </summary>
    Private frmPanelFileSharing As frmFileSharing

    ''' <summary>
    '''   Collection of <see cref="IFactoryConsumerState"/> not saved on the close app from button.
    ''' </summary>
    Private lisUnsavedFactoryConsumers As List(Of IFactoryConsumerState)

    ''' <summary>
    ''' Searchbar control object
    ''' </summary>
    Private custxtSearch As ucCustomPaintTextBox

    ''' <summary>
    ''' button for execute find
    ''' </summary>
    Private buSearch As ToolStripSplitButton

    ''' <summary>
    ''' Thread object for Pig animation
    ''' </summary>
    Private cPigSummoner As clPigSummoner

    ''' <summary>
    ''' Task attribute for this class (Live like a Pig now).
    ''' </summary>
    Private cAutoSaveTaskAttribute As TaskTargetAttribute

    ''' <summary>
    ''' Task configuration default values attribute for this class.
    ''' </summary>
    Private cAutoSaveTaskConfigurationDefaultValuesAttribute As TaskTargetConfigurationDefaultValuesAttribute

    ''' <summary>
    ''' Global schedule task completed
    ''' </summary>
    Private deleTaskTerminateDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper))

    ''' <summary>
    ''' Custom edit Menu
    ''' </summary>
    Private manEditMenu As Framework.UI.Menu.clEditMenuManager

#End Region

#End Region

End Class
End Namespace
