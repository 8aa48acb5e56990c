Namespace Core
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClass
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClass))
        Me.conMain = New System.Windows.Forms.SplitContainer()
        Me.uClass = New Jallavik.ADR.Core.UI.ucClassBase()
        Me.panRiepilogo = New System.Windows.Forms.TableLayoutPanel()
        Me.buNewDocRifiuto = New System.Windows.Forms.Button()
        Me.uInfo = New Jallavik.ADR.Core.UI.ucClassRiepilogoHtml()
        Me.barMain = New System.Windows.Forms.ToolStrip()
        Me.sep004 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrDocInfo = New System.Windows.Forms.ToolStripButton()
        Me.buDocRifiuto = New System.Windows.Forms.ToolStripButton()
        Me.buClassSave = New System.Windows.Forms.ToolStripButton()
        Me.buClassAVA = New System.Windows.Forms.ToolStripButton()
        Me.sep006 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrPrint = New System.Windows.Forms.ToolStripButton()
        Me.tbrPreview = New System.Windows.Forms.ToolStripButton()
        Me.sep005 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrPDF = New System.Windows.Forms.ToolStripButton()
        CType(Me.conMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conMain.Panel1.SuspendLayout()
        Me.conMain.Panel2.SuspendLayout()
        Me.conMain.SuspendLayout()
        Me.panRiepilogo.SuspendLayout()
        Me.barMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'conMain
        '
        resources.ApplyResources(Me.conMain, "conMain")
        Me.conMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.conMain.Name = "conMain"
        '
        'conMain.Panel1
        '
        resources.ApplyResources(Me.conMain.Panel1, "conMain.Panel1")
        Me.conMain.Panel1.Controls.Add(Me.uClass)
        '
        'conMain.Panel2
        '
        resources.ApplyResources(Me.conMain.Panel2, "conMain.Panel2")
        Me.conMain.Panel2.Controls.Add(Me.panRiepilogo)
        '
        'uClass
        '
        resources.ApplyResources(Me.uClass, "uClass")
        Me.uClass.Name = "uClass"
        '
        'panRiepilogo
        '
        resources.ApplyResources(Me.panRiepilogo, "panRiepilogo")
        Me.panRiepilogo.Controls.Add(Me.buNewDocRifiuto, 0, 0)
        Me.panRiepilogo.Controls.Add(Me.uInfo, 0, 1)
        Me.panRiepilogo.Name = "panRiepilogo"
        '
        'buNewDocRifiuto
        '
        resources.ApplyResources(Me.buNewDocRifiuto, "buNewDocRifiuto")
        Me.buNewDocRifiuto.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.buNewDocRifiuto.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.buNewDocRifiuto.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.buNewDocRifiuto.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.buNewDocRifiuto.ForeColor = System.Drawing.Color.White
        Me.buNewDocRifiuto.Image = My.Resources.Resources.tbrNewDocCERs48
        Me.buNewDocRifiuto.Name = "buNewDocRifiuto"
        Me.buNewDocRifiuto.UseVisualStyleBackColor = False
        '
        'uInfo
        '
        resources.ApplyResources(Me.uInfo, "uInfo")
        Me.uInfo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.uInfo.BoxDisclaimer = False
        Me.uInfo.BoxMateria = True
        Me.uInfo.BoxRifiuto = True
        Me.uInfo.CALVIVAN = ""
        Me.uInfo.CERDS = ""
        Me.uInfo.CisterneADRCodice = ""
        Me.uInfo.CisterneADRDisposizioniSpeciali = ""
        Me.uInfo.CisterneDisposizioniSpeciali = ""
        Me.uInfo.CisterneIstruzioni = ""
        Me.uInfo.Classe = ""
        Me.uInfo.CodiceClassificazione = ""
        Me.uInfo.CodiceRestrizioneGalleria = ""
        Me.uInfo.CP = ""
        Me.uInfo.CPSec = ""
        Me.uInfo.DisposizioniSpeciali = ""
        Me.uInfo.DisposizioniSpecialiCaricoScarico = ""
        Me.uInfo.DisposizioniSpecialiColli = ""
        Me.uInfo.DisposizioniSpecialiEsercizio = ""
        Me.uInfo.DisposizioniSpecialiRinfusa = ""
        Me.uInfo.Divieto = ""
        Me.uInfo.GI = ""
        Me.uInfo.ImballaggioDisposizioniInComune = ""
        Me.uInfo.ImballaggioDisposizioniSpeciali = ""
        Me.uInfo.ImballaggioIstruzioni = ""
        Me.uInfo.Kemler = ""
        Me.uInfo.Name = "uInfo"
        Me.uInfo.NoSelectionMessage = ""
        Me.uInfo.ONU = ""
        Me.uInfo.ONUDS = ""
        Me.uInfo.QtaEsenti = ""
        Me.uInfo.QtaLimitate = ""
        Me.uInfo.StatoFisico = ""
        Me.uInfo.SuspendUpdate = False
        Me.uInfo.VeicoliTrasportoInCisterna = ""
        '
        'barMain
        '
        resources.ApplyResources(Me.barMain, "barMain")
        Me.barMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sep004, Me.tbrDocInfo, Me.buDocRifiuto, Me.buClassSave, Me.buClassAVA, Me.sep006, Me.tbrPrint, Me.tbrPreview, Me.sep005, Me.tbrPDF})
        Me.barMain.Name = "barMain"
        '
        'sep004
        '
        resources.ApplyResources(Me.sep004, "sep004")
        Me.sep004.MergeIndex = 51
        Me.sep004.Name = "sep004"
        '
        'tbrDocInfo
        '
        resources.ApplyResources(Me.tbrDocInfo, "tbrDocInfo")
        Me.tbrDocInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tbrDocInfo.Checked = True
        Me.tbrDocInfo.CheckOnClick = True
        Me.tbrDocInfo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbrDocInfo.Image = My.Resources.Resources.tbrDocInfos32
        Me.tbrDocInfo.Name = "tbrDocInfo"
        '
        'buDocRifiuto
        '
        resources.ApplyResources(Me.buDocRifiuto, "buDocRifiuto")
        Me.buDocRifiuto.Image = My.Resources.Resources.tbrNewDocCERs32
        Me.buDocRifiuto.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.buDocRifiuto.MergeIndex = 6
        Me.buDocRifiuto.Name = "buDocRifiuto"
        '
        'buClassSave
        '
        resources.ApplyResources(Me.buClassSave, "buClassSave")
        Me.buClassSave.Image = My.Resources.Resources.tbrSaves32
        Me.buClassSave.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.buClassSave.MergeIndex = 13
        Me.buClassSave.Name = "buClassSave"
        '
        'buClassAVA
        '
        resources.ApplyResources(Me.buClassAVA, "buClassAVA")
        Me.buClassAVA.CheckOnClick = True
        Me.buClassAVA.Image = My.Resources.Resources.tbrClassAvas32
        Me.buClassAVA.Name = "buClassAVA"
        '
        'sep006
        '
        resources.ApplyResources(Me.sep006, "sep006")
        Me.sep006.Name = "sep006"
        '
        'tbrPrint
        '
        resources.ApplyResources(Me.tbrPrint, "tbrPrint")
        Me.tbrPrint.Image = My.Resources.Resources.tbrPrints32
        Me.tbrPrint.MergeIndex = 52
        Me.tbrPrint.Name = "tbrPrint"
        '
        'tbrPreview
        '
        resources.ApplyResources(Me.tbrPreview, "tbrPreview")
        Me.tbrPreview.Image = My.Resources.Resources.tbrPrintPreviews32
        Me.tbrPreview.MergeIndex = 53
        Me.tbrPreview.Name = "tbrPreview"
        '
        'sep005
        '
        resources.ApplyResources(Me.sep005, "sep005")
        Me.sep005.MergeIndex = 54
        Me.sep005.Name = "sep005"
        '
        'tbrPDF
        '
        resources.ApplyResources(Me.tbrPDF, "tbrPDF")
        Me.tbrPDF.Image = My.Resources.Resources.tbrExports32
        Me.tbrPDF.MergeIndex = 55
        Me.tbrPDF.Name = "tbrPDF"
        '
        'frmClass
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.barMain)
        Me.Controls.Add(Me.conMain)
        Me.Name = "frmClass"
        Me.conMain.Panel1.ResumeLayout(False)
        Me.conMain.Panel2.ResumeLayout(False)
        CType(Me.conMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conMain.ResumeLayout(False)
        Me.panRiepilogo.ResumeLayout(False)
        Me.barMain.ResumeLayout(False)
        Me.barMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents conMain As System.Windows.Forms.SplitContainer
    Friend WithEvents uClass As UI.ucClassBase
    Friend WithEvents uInfo As UI.ucClassRiepilogoHtml
    Friend WithEvents barMain As System.Windows.Forms.ToolStrip
    Friend WithEvents sep004 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrDocInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep006 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep005 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrPDF As System.Windows.Forms.ToolStripButton
    Friend WithEvents buDocRifiuto As System.Windows.Forms.ToolStripButton
    Friend WithEvents buClassAVA As System.Windows.Forms.ToolStripButton
    Friend WithEvents buClassSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents panRiepilogo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buNewDocRifiuto As System.Windows.Forms.Button

End Class
End Namespace
