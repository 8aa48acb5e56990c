<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPreview
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucPreview))
        Me.crPreview = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.barReport = New System.Windows.Forms.ToolStrip()
        Me.tbrExport = New System.Windows.Forms.ToolStripButton()
        Me.tbrPrint = New System.Windows.Forms.ToolStripButton()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrFirstPage = New System.Windows.Forms.ToolStripButton()
        Me.tbrPrevPage = New System.Windows.Forms.ToolStripButton()
        Me.tbrNextPage = New System.Windows.Forms.ToolStripButton()
        Me.tbrLastPage = New System.Windows.Forms.ToolStripButton()
        Me.sep002 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrZoom = New System.Windows.Forms.ToolStripSplitButton()
        Me.mnuZoomWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomWhole = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom400 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom300 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom150 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom75 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbrRefresh = New System.Windows.Forms.ToolStripButton()
        Me.barReport.SuspendLayout()
        Me.SuspendLayout()
        '
        'crPreview
        '
        Me.crPreview.ActiveViewIndex = -1
        Me.crPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.crPreview.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.crPreview, "crPreview")
        Me.crPreview.EnableToolTips = False
        Me.crPreview.Name = "crPreview"
        '
        'barReport
        '
        Me.barReport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrExport, Me.tbrPrint, Me.sep001, Me.tbrFirstPage, Me.tbrPrevPage, Me.tbrNextPage, Me.tbrLastPage, Me.sep002, Me.tbrZoom, Me.tbrRefresh})
        resources.ApplyResources(Me.barReport, "barReport")
        Me.barReport.Name = "barReport"
        '
        'tbrExport
        '
        Me.tbrExport.Image = My.Resources.Resources.tbrExports16
        resources.ApplyResources(Me.tbrExport, "tbrExport")
        Me.tbrExport.Name = "tbrExport"
        '
        'tbrPrint
        '
        Me.tbrPrint.Image = My.Resources.Resources.tbrPrints16
        resources.ApplyResources(Me.tbrPrint, "tbrPrint")
        Me.tbrPrint.Name = "tbrPrint"
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        resources.ApplyResources(Me.sep001, "sep001")
        '
        'tbrFirstPage
        '
        Me.tbrFirstPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrFirstPage.Image = My.Resources.Resources.tbrPageFirsts16
        resources.ApplyResources(Me.tbrFirstPage, "tbrFirstPage")
        Me.tbrFirstPage.Name = "tbrFirstPage"
        '
        'tbrPrevPage
        '
        Me.tbrPrevPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrPrevPage.Image = My.Resources.Resources.tbrPagePreviouss16
        resources.ApplyResources(Me.tbrPrevPage, "tbrPrevPage")
        Me.tbrPrevPage.Name = "tbrPrevPage"
        '
        'tbrNextPage
        '
        Me.tbrNextPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrNextPage.Image = My.Resources.Resources.tbrPageNexts16
        resources.ApplyResources(Me.tbrNextPage, "tbrNextPage")
        Me.tbrNextPage.Name = "tbrNextPage"
        '
        'tbrLastPage
        '
        Me.tbrLastPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbrLastPage.Image = My.Resources.Resources.tbrPageLasts16
        resources.ApplyResources(Me.tbrLastPage, "tbrLastPage")
        Me.tbrLastPage.Name = "tbrLastPage"
        '
        'sep002
        '
        Me.sep002.Name = "sep002"
        resources.ApplyResources(Me.sep002, "sep002")
        '
        'tbrZoom
        '
        Me.tbrZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuZoomWidth, Me.mnuZoomWhole, Me.mnuZoom400, Me.mnuZoom300, Me.mnuZoom200, Me.mnuZoom150, Me.mnuZoom100, Me.mnuZoom75, Me.mnuZoom50, Me.mnuZoom25})
        Me.tbrZoom.Image = My.Resources.Resources.tbrZooms16
        resources.ApplyResources(Me.tbrZoom, "tbrZoom")
        Me.tbrZoom.Name = "tbrZoom"
        Me.tbrZoom.Tag = "1"
        '
        'mnuZoomWidth
        '
        Me.mnuZoomWidth.Name = "mnuZoomWidth"
        resources.ApplyResources(Me.mnuZoomWidth, "mnuZoomWidth")
        Me.mnuZoomWidth.Tag = "1"
        '
        'mnuZoomWhole
        '
        Me.mnuZoomWhole.Name = "mnuZoomWhole"
        resources.ApplyResources(Me.mnuZoomWhole, "mnuZoomWhole")
        Me.mnuZoomWhole.Tag = "2"
        '
        'mnuZoom400
        '
        Me.mnuZoom400.Name = "mnuZoom400"
        resources.ApplyResources(Me.mnuZoom400, "mnuZoom400")
        Me.mnuZoom400.Tag = "400"
        '
        'mnuZoom300
        '
        Me.mnuZoom300.Name = "mnuZoom300"
        resources.ApplyResources(Me.mnuZoom300, "mnuZoom300")
        Me.mnuZoom300.Tag = "300"
        '
        'mnuZoom200
        '
        Me.mnuZoom200.Name = "mnuZoom200"
        resources.ApplyResources(Me.mnuZoom200, "mnuZoom200")
        Me.mnuZoom200.Tag = "200"
        '
        'mnuZoom150
        '
        Me.mnuZoom150.Name = "mnuZoom150"
        resources.ApplyResources(Me.mnuZoom150, "mnuZoom150")
        Me.mnuZoom150.Tag = "150"
        '
        'mnuZoom100
        '
        Me.mnuZoom100.Name = "mnuZoom100"
        resources.ApplyResources(Me.mnuZoom100, "mnuZoom100")
        Me.mnuZoom100.Tag = "100"
        '
        'mnuZoom75
        '
        Me.mnuZoom75.Name = "mnuZoom75"
        resources.ApplyResources(Me.mnuZoom75, "mnuZoom75")
        Me.mnuZoom75.Tag = "75"
        '
        'mnuZoom50
        '
        Me.mnuZoom50.Name = "mnuZoom50"
        resources.ApplyResources(Me.mnuZoom50, "mnuZoom50")
        Me.mnuZoom50.Tag = "50"
        '
        'mnuZoom25
        '
        Me.mnuZoom25.Name = "mnuZoom25"
        resources.ApplyResources(Me.mnuZoom25, "mnuZoom25")
        Me.mnuZoom25.Tag = "25"
        '
        'tbrRefresh
        '
        resources.ApplyResources(Me.tbrRefresh, "tbrRefresh")
        Me.tbrRefresh.Name = "tbrRefresh"
        '
        'ucPreview
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.crPreview)
        Me.Controls.Add(Me.barReport)
        Me.Name = "ucPreview"
        Me.barReport.ResumeLayout(False)
        Me.barReport.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents crPreview As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents barReport As System.Windows.Forms.ToolStrip
    Friend WithEvents tbrExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrFirstPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrPrevPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrNextPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrLastPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrZoom As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuZoomWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoomWhole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom400 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom300 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom75 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrRefresh As System.Windows.Forms.ToolStripButton

End Class
