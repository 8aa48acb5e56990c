' Shows file-transfer traffic from the shared clFileSharingConnectionManager.Traffic object in a
' grid, filtered by tab into uploads or downloads, with buttons that start or pause transfers. The
' constructor registers ShowDownload and ShowUpload as Traffic's delegates so Traffic can bring
' this window up, and FormClosing removes them again. Load binds the grid to Traffic's "Traffic"
' table, and tab changes re-filter it. Selecting a grid row pushes that row into Traffic.Selected,
' which Start and Pause then act on.
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Framework
Imports System.ComponentModel
Imports Jallavik.Framework.UI
Public Class frmFileSharing
    ''' <summary>
    ''' Stays Nothing until Load copies Traffic.DataSource into it, so buPlayAll_Click depends on
    ''' Load having run first.
    ''' </summary>
    Private dsDatasource As DataSet = Nothing
#Region " PUBLIC INTERFACE "
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataSource() As DataSet
        Get
            Return dsDatasource
        End Get
    End Property
    ''' <summary>
    ''' Reached through Traffic's ShowUploadDelegate; changing the selected tab raises
    ''' SelectedTabChanged, which reapplies the grid filter.
    ''' </summary>
    Public Sub ShowUpload(ByVal gGUID As System.Guid)
        If Not (Visible) Then
            Activate()
        End If
        tabFilter.SelectedTab = pagUpload
    End Sub
    Public Sub ShowDownload(ByVal gGUID As System.Guid)
        If Not (Visible) Then
            Activate()
        End If
        tabFilter.SelectedTab = pagDownload
    End Sub
#End Region
#Region " PRIVATE "
    ''' <summary>
    ''' Maps the selected tab to a row filter on the Upload column: pagDownload shows rows with
    ''' Upload = False, pagUpload shows rows with Upload = True, and any other tab clears the filter
    ''' so every row shows.
    ''' </summary>
    Private Sub priApplicaFiltro()
        If tabFilter.SelectedTab Is pagDownload Then
            grdTransfer.BindingSourceFilter = " Upload = False "
        ElseIf tabFilter.SelectedTab Is pagUpload Then
            grdTransfer.BindingSourceFilter = " Upload = True "
        Else
            grdTransfer.BindingSourceFilter = String.Empty
        End If
    End Sub
#End Region
#Region " EVENTS "
    ''' <summary>
    ''' Clearing both delegates stops Traffic from calling back into this form, and the grid is
    ''' unbound from the shared DataSet.
    ''' </summary>
    Private Sub frmFileSharing_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clFileSharingConnectionManager.Traffic.ShowDownloadDelegate = Nothing
        clFileSharingConnectionManager.Traffic.ShowUploadDelegate = Nothing
        grdTransfer.SetDataSource(Nothing, String.Empty)
    End Sub
    Private Sub frmFileSharing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dsDatasource = clFileSharingConnectionManager.Traffic.DataSource
        grdTransfer.ColumnIconVisible = True
        grdTransfer.ColumnRadioVisible = False
        grdTransfer.ColumnCheckVisible = False
        grdTransfer.GridLines = False
        ' Binding, filtering and owner drawing happen only when the saved layout loads; otherwise
        ' the grid stays unbound.
        If grdTransfer.LoadLayout("FILESHARING.TRAFFIC") Then
            grdTransfer.SetDataSource(dsDatasource, "Traffic")
            priApplicaFiltro()
            grdTransfer.OwnerDraw = True
        End If
    End Sub
    Private Sub tabFilter_SelectedTabChanged(ByVal sender As Object, ByVal e As Framework.UI.Tabs.SelectedTabChangedEventArgs) Handles tabFilter.SelectedTabChanged
        priApplicaFiltro()
    End Sub
    Private Sub grdTransfer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdTransfer.SelectedIndexChanged
        Dim dtrSelected As DataRow = grdTransfer.ObjectToDataRow
        Dim bState As Byte
        ' Acts only when the grid row differs from Traffic.Selected, so reselecting the same row
        ' leaves the buttons unchanged; an empty selection also clears Traffic.Selected.
        If (Not (dtrSelected Is clFileSharingConnectionManager.Traffic.Selected)) Then
            clFileSharingConnectionManager.Traffic.Selected = dtrSelected
            If dtrSelected Is Nothing Then
                buPlay.Visible = False
                buPause.Visible = False
            Else
                bState = CByte(dtrSelected.Item("State"))
                ' Play is offered only for State Paused and Pause only for State Working; any other state
                ' hides both.
                buPlay.Visible = (bState = MyDownloader.Core.DownloaderState.Paused)
                buPause.Visible = (bState = MyDownloader.Core.DownloaderState.Working)
            End If
        End If
    End Sub
    Private Sub buShutDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buShutDown.Click
        clFileSharingConnectionManager.Traffic.PauseAll()
    End Sub
    Private Sub buPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buPlay.Click
        ' Starts whatever row Traffic.Selected holds, which the grid's SelectedIndexChanged
        ' handler keeps in step with the highlighted row.
        clFileSharingConnectionManager.Traffic.Start()
    End Sub
    Private Sub buPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buPause.Click
        clFileSharingConnectionManager.Traffic.Pause()
    End Sub
    Private Sub buPlayAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buPlayAll.Click
        ' Each Paused row is made Traffic.Selected and then started, so afterwards
        ' Traffic.Selected is the last paused row, which may differ from the row highlighted in
        ' the grid.
        For Each dtrRow As DataRow In DataSource.Tables.Item("Traffic").Rows
            If CByte(dtrRow.Item("State")) = MyDownloader.Core.DownloaderState.Paused Then
                clFileSharingConnectionManager.Traffic.Selected = dtrRow
                clFileSharingConnectionManager.Traffic.Start()
            End If
        Next
    End Sub
#End Region
#Region " CONSTRUCTOR "
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice qualsiasi successivo l'chiamata a InitializeComponent().
        If (Not (Framework.App.BaseApp.DesignMode)) Then
            HideOnClose = True
            clFileSharingConnectionManager.Traffic.ShowDownloadDelegate = New clFileSharingTraffic.ShowTrafficWindowDelegate(AddressOf ShowDownload)
            clFileSharingConnectionManager.Traffic.ShowUploadDelegate = New clFileSharingTraffic.ShowTrafficWindowDelegate(AddressOf ShowUpload)
            Framework.App.BaseApp.FixDefaultFont(Controls)
            TabPageContextMenuStrip = Framework.UI.Menu.clContextMenuManager.CreateStrip("MAIN.DOCK", Nothing, Me)
        End If
    End Sub
#End Region

End Class
