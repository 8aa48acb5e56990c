' The controls of the card model window (a risk assessment's card schema) that its code calls:
' New runs InitializeMoreComponent, the field properties read barStruttura, and the tree's selection handler
' calls priViewNode. The tree of cards and fields with its structure bar is on the left, the fields of the selected
' card's risk analysis (AR) on the right; the bar's commands go to frmDocVRSCX_ExecuteUICommand, which the window's
' file writes without joining it.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Bars
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Forms.UI.Trees

Partial Public Class frmDocVRSCX

    ' Above the tree: add a card or a field, move the selected field.
    Private barStruttura As barGenericTreeStructureEditToolStrip

    ''' <summary>
    ''' Builds the window's own controls. An exception is logged and leaves the controls made so far; layout
    ''' resumes in every case.
    ''' </summary>
    Private Sub InitializeMoreComponent()

        Me.SuspendLayout()

        Try
            Me.tvStruttura = New ucBaseDocFTVRTreeView()
            Me.tvStruttura.Name = "tvStruttura"
            Me.tvStruttura.Dock = DockStyle.Fill
            AddHandler Me.tvStruttura.SelectionChanged, AddressOf Me.tvStruttura_SelectionChanged

            ' The add commands of frmDocVRSCX_ExecuteUICommand: a card of each model (SC1, SC2) present or absent,
            ' and a field of the selected card; the move buttons are the bar's own.
            Me.barStruttura = New barGenericTreeStructureEditToolStrip()
            Me.barStruttura.Name = "barStruttura"
            For Each sCommand As String In {"mnuAddScheda001SC1", "mnuAddScheda255SC1", "mnuAddScheda001SC2", "mnuAddScheda255SC2", "mnuAddCampo"}
                Me.barStruttura.Command(sCommand) = enGenericTreeStructureEditCommandTypes.Add
            Next
            Me.barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.After Or enGenericTreeStructureEditCommandTypes.[Edit]) = False
            Me.barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Before Or enGenericTreeStructureEditCommandTypes.[Edit]) = False
            AddHandler Me.barStruttura.ExecuteUICommand, AddressOf Me.frmDocVRSCX_ExecuteUICommand
            AddHandler Me.ExecuteUICommand, AddressOf Me.frmDocVRSCX_ExecuteUICommand

            Me.grdAR = New grdCampiRtfDataGridView()
            Me.grdAR.Name = "grdAR"
            Me.grdAR.Dock = DockStyle.Fill

            Me.cSplitExtender = New clSplitContainerExtender(Me.panMain)
            Me.cSplitExtender.MainPanel.Bars(DockStyle.Top).Add(Me.barStruttura)
            Me.cSplitExtender.MainPanel.InnerControl = Me.tvStruttura
            Me.cSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessuna scheda selezionata")

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Shows what the tree's selected node stands for: a card shows its risk analysis; a field shows its card's risk
    ''' analysis and becomes the selected field; any other node (the document) shows nothing.
    ''' </summary>
    Private Sub priViewNode(ByVal nNode As BaseNode)

        Dim dDataSet As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)

        If TypeOf nNode Is NodeDocFTVRSchedaARCampo Then
            Dim rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = dDataSet.docFTVRSchedaARCampo.FindByGUID(nNode.GUID)
            Me.SelectedCard = If(rowCampo Is Nothing OrElse rowCampo.docFTVRSchedaARRow Is Nothing, Nothing, rowCampo.docFTVRSchedaARRow.docFTVRSchedaRow)
            Me.SelectedARField = rowCampo
        ElseIf TypeOf nNode Is NodeDocFTVRScheda Then
            Me.SelectedCard = dDataSet.docFTVRScheda.FindByGUID(nNode.GUID)
        Else
            Me.SelectedCard = Nothing
        End If

    End Sub

End Class
