Namespace Core.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucClassAva
    Inherits Jallavik.ADR.Core.UI.ucClassAbstract

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucClassAva))
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.grdCALVIVAN = New Jallavik.ADR.Core.UI.Grid.ucGrdCALVIVAN()
        Me.labP1 = New System.Windows.Forms.Label()
        Me.grdONU = New Jallavik.ADR.Core.UI.Grid.ucGrdONU()
        Me.panCara = New System.Windows.Forms.TableLayoutPanel()
        Me.panStatoFisico = New System.Windows.Forms.TableLayoutPanel()
        Me.comCara = New System.Windows.Forms.ComboBox()
        Me.comStatoFisicoCALVIVAN = New System.Windows.Forms.ComboBox()
        Me.labP2 = New System.Windows.Forms.Label()
        Me.labP3 = New System.Windows.Forms.Label()
        Me.panCaraSec = New System.Windows.Forms.TableLayoutPanel()
        Me.lisCara = New System.Windows.Forms.CheckedListBox()
        Me.labP3b = New System.Windows.Forms.Label()
        Me.labP4 = New System.Windows.Forms.Label()
        Me.panMain.SuspendLayout()
        Me.panCara.SuspendLayout()
        Me.panStatoFisico.SuspendLayout()
        Me.panCaraSec.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.grdCALVIVAN, 0, 1)
        Me.panMain.Controls.Add(Me.labP1, 0, 0)
        Me.panMain.Controls.Add(Me.grdONU, 0, 4)
        Me.panMain.Controls.Add(Me.panCara, 0, 2)
        Me.panMain.Controls.Add(Me.labP4, 0, 3)
        Me.panMain.Name = "panMain"
        '
        'grdCALVIVAN
        '
        Me.grdCALVIVAN.CI = ""
        resources.ApplyResources(Me.grdCALVIVAN, "grdCALVIVAN")
        Me.grdCALVIVAN.Name = "grdCALVIVAN"
        Me.grdCALVIVAN.WhereADD = ""
        '
        'labP1
        '
        resources.ApplyResources(Me.labP1, "labP1")
        Me.labP1.Name = "labP1"
        '
        'grdONU
        '
        Me.grdONU.CI = ""
        resources.ApplyResources(Me.grdONU, "grdONU")
        Me.grdONU.EmptyMessage = Nothing
        Me.grdONU.Name = "grdONU"
        Me.grdONU.WhereADD = ""
        '
        'panCara
        '
        resources.ApplyResources(Me.panCara, "panCara")
        Me.panCara.Controls.Add(Me.panStatoFisico, 0, 0)
        Me.panCara.Controls.Add(Me.panCaraSec, 1, 0)
        Me.panCara.Name = "panCara"
        '
        'panStatoFisico
        '
        resources.ApplyResources(Me.panStatoFisico, "panStatoFisico")
        Me.panStatoFisico.Controls.Add(Me.comCara, 0, 3)
        Me.panStatoFisico.Controls.Add(Me.comStatoFisicoCALVIVAN, 0, 1)
        Me.panStatoFisico.Controls.Add(Me.labP2, 0, 0)
        Me.panStatoFisico.Controls.Add(Me.labP3, 0, 2)
        Me.panStatoFisico.Name = "panStatoFisico"
        '
        'comCara
        '
        resources.ApplyResources(Me.comCara, "comCara")
        Me.comCara.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comCara.FormattingEnabled = True
        Me.comCara.Name = "comCara"
        '
        'comStatoFisicoCALVIVAN
        '
        resources.ApplyResources(Me.comStatoFisicoCALVIVAN, "comStatoFisicoCALVIVAN")
        Me.comStatoFisicoCALVIVAN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comStatoFisicoCALVIVAN.FormattingEnabled = True
        Me.comStatoFisicoCALVIVAN.Name = "comStatoFisicoCALVIVAN"
        '
        'labP2
        '
        resources.ApplyResources(Me.labP2, "labP2")
        Me.labP2.Name = "labP2"
        '
        'labP3
        '
        resources.ApplyResources(Me.labP3, "labP3")
        Me.labP3.Name = "labP3"
        '
        'panCaraSec
        '
        resources.ApplyResources(Me.panCaraSec, "panCaraSec")
        Me.panCaraSec.Controls.Add(Me.lisCara, 0, 1)
        Me.panCaraSec.Controls.Add(Me.labP3b, 0, 0)
        Me.panCaraSec.Name = "panCaraSec"
        '
        'lisCara
        '
        Me.lisCara.CheckOnClick = True
        resources.ApplyResources(Me.lisCara, "lisCara")
        Me.lisCara.FormattingEnabled = True
        Me.lisCara.Name = "lisCara"
        '
        'labP3b
        '
        resources.ApplyResources(Me.labP3b, "labP3b")
        Me.labP3b.Name = "labP3b"
        '
        'labP4
        '
        resources.ApplyResources(Me.labP4, "labP4")
        Me.labP4.Name = "labP4"
        '
        'ucClassAva
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Name = "ucClassAva"
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panCara.ResumeLayout(False)
        Me.panStatoFisico.ResumeLayout(False)
        Me.panStatoFisico.PerformLayout()
        Me.panCaraSec.ResumeLayout(False)
        Me.panCaraSec.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grdONU As Jallavik.ADR.Core.UI.Grid.ucGrdONU
    Friend WithEvents grdCALVIVAN As Jallavik.ADR.Core.UI.Grid.ucGrdCALVIVAN
    Friend WithEvents labP1 As System.Windows.Forms.Label
    Friend WithEvents panCara As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panStatoFisico As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panCaraSec As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labP2 As System.Windows.Forms.Label
    Friend WithEvents comStatoFisicoCALVIVAN As System.Windows.Forms.ComboBox
    Friend WithEvents labP3 As System.Windows.Forms.Label
    Friend WithEvents comCara As System.Windows.Forms.ComboBox
    Friend WithEvents labP3b As System.Windows.Forms.Label
    Friend WithEvents lisCara As System.Windows.Forms.CheckedListBox
    Friend WithEvents labP4 As System.Windows.Forms.Label


End Class
End Namespace
