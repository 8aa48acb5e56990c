Imports Guifreaks.NavigationBar

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Core.Localization
Imports System.ComponentModel
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.PropertyTree
Imports Jallavik.Macchine.Core
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Macchine.Core.WinManager.WinControls
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Forms.UI
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Framework.UI.Commands
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Forms.PropControllers
Imports Jallavik.Framework.RTF
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Macchine.Core.Scenari
Imports Jallavik.Framework.Utilities
Imports Jallavik.Macchine.Reports
Imports Jallavik.Framework.WebUtilities
Imports Jallavik.Framework.UI.DateTimePicker
Imports Aga.Controls.Tree
Imports sysIO = System.IO
Imports Jallavik.Framework.XmlUtilities
Imports Jallavik.Macchine.Forms.UI.ISO
Imports Jallavik.Macchine.Core.UserControllers.ISOController.Utils
Imports Jallavik.Macchine.Core.Extensions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Jallavik.Framework.App.CALVIVANWindow("frmDocAS.tool", False)> _
Partial Public Class frmToolVREditing
    Inherits DockContent
    Implements IWinManagerToolWindow

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The check on disposing matters: on the finalizer path disposing is False and the managed
        ' components may already be finalized, so they are released only on an explicit Dispose
        ' call.
        If disposing AndAlso components IsNot Nothing Then
            ' The components container holds only the non-visual components registered in it.
            ' Child controls are disposed by the base class through its Controls collection, not
            ' here.
            components.Dispose()
        End If
        ' This sits outside the If so the DockContent base runs its own cleanup on both paths,
        ' including the finalizer path where disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer


    ' - per gestire le 2 maschere di stima del rischio
    Private uSR1 As ucStimaRischio
    ''' <summary>
    ''' The two estimation controls are separate instances of the same type, so state entered in one
    ''' is not shared with the other through these fields.
    ''' </summary>
    Private uSR2 As ucStimaRischio
    ''' <summary>
    ''' ucISOStimaRischio is a distinct type from ucStimaRischio, so code written against one pair
    ''' of fields cannot be pointed at the other pair without a change of type.
    ''' </summary>
    Private uISOSR1 As ucISOStimaRischio
    Private uISOSR2 As ucISOStimaRischio

    ' la lista delle condizioni operative proposte (popolati leggendo tabella "cemfu01.CEM455.Lists.Condizioni.Default")
    ' la lista delle condizioni operative proposte (popolati leggendo tabella "cemfu01.CEM554.ValutazioneRischi.ElencoCondOperative.VR")
    ' la lista delle condizioni operative proposte (popolati leggendo tabella "cemfu01.CEM554.ValutazioneRischi.ElencoCondOperative.VR")
    ' la lista delle condizioni operative proposte (popolati leggendo tabella "USER.CEM415.docFTASSchedaVR.Condizioni.List")

    'Key dell'utente dove vengono aggiunte le condizioni operative
    Private Const USERCONDS As String = "CEM415.docFTASSchedaVR.Condizioni.List"

    ''' <summary>
    ''' Dim at class level declares Private fields, so these three fields have the same access as
    ''' the Private ones around them.
    ''' </summary>
    Dim cFactory As DataObjectFactory
    ''' <summary>
    ''' This DataSet is untyped, so its tables and columns are reached by name and a misspelt name
    ''' fails only at run time. The internal set below is typed, so its rows expose checked members.
    ''' </summary>
    Dim dsDataSourceReference As DataSet
    Dim dsDataSourceInternal As cemfuDataSet
    ' riga della tabella FTAS Selezionata
    Private rowSelectedVR As cemfuDataSet.docFTASSchedaVRRow
    ' ultima tab selezionata ( ci serve per tenere traccia della posizione della tab nel momento che il doc viene disattivato)
    ' variabili locali che ci tengono traccia della localizzazione istanza richiesta


    ' variabili globali che ci servono per gestire le Raccolte
    ''' <summary>
    ''' This field and the matching one for the warning sign collections are declared as lists of
    ''' codes. Like every other field here, they stay Nothing until assigned.
    ''' </summary>
    Private lisIsSyncRaccoltaPericoli As List(Of String)

    ' variabili globali che ci servono per gestire le Raccolte
    Private lisIsSyncRaccoltaCartelli As List(Of String)

    'oggetti globali per gestire il Refresh del Property Pane
    Private lisIsPaneRefreshed As List(Of PaneNode)

    Private cRTFGenerator As clPreviewRTF

    'Oggetto che rappresenta il content del master
    Private frmCurrentMasterContent As DockContent

    ''' <summary>
    ''' Values are stored as Object, so each reader must cast to the type it expects. A wrong cast
    ''' surfaces only at run time, and reading a missing key through the indexer throws.
    ''' </summary>
    Private dicExtraParameters As Dictionary(Of String, Object)

End Class
