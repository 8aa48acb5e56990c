Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Tabs
Imports Guifreaks.NavigationBar
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.PropertyTree
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library

Partial Class frmToolVREditing
    Inherits DockingSuite.Docking.DockContent

#Region "Controlli"
    Friend WithEvents grdCartelliRaccolte As grdCartelliDataListView
    Friend WithEvents grdCartelliSelezione As grdCartelliDataListView
    Friend WithEvents panCartelliCommands As NaviGroup
    Friend WithEvents tabCartelliCommands As TableLayoutPanel
    Friend WithEvents labSelectCartello As LinkLabel
    Friend WithEvents labUnSelectCartello As LinkLabel
    Friend WithEvents tabSR1 As TableLayoutPanel
    Friend WithEvents tabSR2 As TableLayoutPanel
    Friend WithEvents tabSRInfo As TableLayoutPanel
    Friend WithEvents labJunk01 As Label
    Friend WithEvents panPericoli As SplitContainer
    Friend WithEvents tabFiltroPer As TabStrip
    Friend WithEvents P0Per As TabStripButton
    Friend WithEvents P1Per As TabStripButton
    Friend WithEvents P2Per As TabStripButton
    Friend WithEvents P3Per As TabStripButton
    Friend WithEvents buFiltroRaccoltaPericoli As ToolStripDropDownButton
    Friend WithEvents mnuAllRaccoltePericoli As ToolStripMenuItem
    Friend WithEvents sepFiltroRaccoltaPericoli As ToolStripSeparator
    Friend WithEvents P0 As PropertyPane
    Friend WithEvents band0 As NaviBand
    Friend WithEvents panCondOp As NaviGroup
    Friend WithEvents tabCondOp As TableLayoutPanel
    Friend WithEvents labEditConds As LinkLabel
    Friend WithEvents panPericoliCommands As NaviGroup
    Friend WithEvents tabPericoliCommands As TableLayoutPanel
    Friend WithEvents labSelectPericolo As LinkLabel
    Friend WithEvents labUnSelectPericolo As LinkLabel
    Friend WithEvents labJunk02 As Label
    Friend WithEvents grdPericoliRaccolte As grdPericoliDataListView
    Friend WithEvents grdPericoliSelezione As grdPericoliDataListView

#End Region

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Factory As DataObjectFactory
        Get
            Return cFactory
        End Get
        Protected Set(value As DataObjectFactory)
            cFactory = value
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DataSourceReference As DataSet
        Get
            Return dsDataSourceReference
        End Get
        Protected Set(value As DataSet)
            dsDataSourceReference = value
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DataSourceInternal As cemfuDataSet
        Get
            If dsDataSourceInternal Is Nothing Then
                dsDataSourceInternal = New cemfuDataSet()
            End If
            Return dsDataSourceInternal
        End Get
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedVR As cemfuDataSet.docFTASSchedaVRRow
        Get
            Return rowSelectedVR
        End Get
        Protected Set(value As cemfuDataSet.docFTASSchedaVRRow)
            If rowSelectedVR IsNot value Then
                rowSelectedVR = value
                proRefreshFormTitle()
                IsPaneRefreshed(Nothing) = True
                OnRefreshPaneNode()
            End If
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedTab As Integer
        Get
            Return iSelectedTab
        End Get
        Protected Set(value As Integer)
            RemoveHandler barSelection.ActiveBandChanged, AddressOf barSelection_ActiveBandChanged
            iSelectedTab = value
            Select Case value
                Case 0
                    If band1.Parent IsNot Nothing Then
                        barSelection.SetActiveBand(band1)
                        T1.SelectedPaneNode = P1.PaneNode
                    Else
                        barSelection.SetActiveBand(band5)
                        T1.SelectedPaneNode = P5.PaneNode
                        iSelectedTab = 4
                    End If
                Case 1
                    barSelection.SetActiveBand(band2)
                    T1.SelectedPaneNode = P2.PaneNode
                Case 2
                    barSelection.SetActiveBand(band3)
                    T1.SelectedPaneNode = P3.PaneNode
                Case 3
                    barSelection.SetActiveBand(band4)
                    T1.SelectedPaneNode = P4.PaneNode
                Case 4
                    If band5.Parent IsNot Nothing Then
                        barSelection.SetActiveBand(band5)
                        T1.SelectedPaneNode = P5.PaneNode
                    Else
                        barSelection.SetActiveBand(band1)
                        T1.SelectedPaneNode = P1.PaneNode
                        iSelectedTab = 0
                    End If
                Case 5
                    barSelection.SetActiveBand(band0)
                    T1.SelectedPaneNode = P0.PaneNode
                Case Else
                    barSelection.SetActiveBand(Nothing)
                    T1.SelectedPaneNode = Nothing
                    iSelectedTab = -1
            End Select
            proRefreshFormTitle()
            AddHandler barSelection.ActiveBandChanged, AddressOf barSelection_ActiveBandChanged
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LocalizzazioneDocumento As String
        Get
            If String.IsNullOrEmpty(sLocalizzazioneDocumento) Then
                sLocalizzazioneDocumento = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant())
            End If
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(value As String)
            If sLocalizzazioneDocumento <> value.ToUpperInvariant() Then
                sLocalizzazioneDocumento = value.ToUpperInvariant()
                If lisIsSyncRaccoltaCartelli IsNot Nothing Then
                    lisIsSyncRaccoltaCartelli.Clear()
                    lisIsSyncRaccoltaCartelli = Nothing
                End If
                If lisIsSyncRaccoltaPericoli IsNot Nothing Then
                    lisIsSyncRaccoltaPericoli.Clear()
                    lisIsSyncRaccoltaPericoli = Nothing
                End If
            End If
        End Set
    End Property

End Class
