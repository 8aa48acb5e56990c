<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProVRSCX
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmPro

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProVRSCX))
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.labFTTitolo = New System.Windows.Forms.Label()
        Me.txtFTTitolo = New System.Windows.Forms.TextBox()
        Me.labFTTipo = New System.Windows.Forms.Label()
        Me.comFTTipo = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labFTStato = New System.Windows.Forms.Label()
        Me.comFTStato = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labFTLocale = New System.Windows.Forms.Label()
        Me.comFTLocale = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.labGUIDNorma = New System.Windows.Forms.Label()
        Me.comGUIDNorma = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.buGUIDNormaNull = New System.Windows.Forms.Button()
        Me.panDS = New System.Windows.Forms.GroupBox()
        Me.panTecnico = New System.Windows.Forms.TableLayoutPanel()
        Me.labFirma = New System.Windows.Forms.Label()
        Me.txtFirma = New System.Windows.Forms.TextBox()
        Me.labMansione = New System.Windows.Forms.Label()
        Me.txtMansione = New System.Windows.Forms.TextBox()
        Me.labFTCI = New System.Windows.Forms.Label()
        Me.txtFTCI = New System.Windows.Forms.TextBox()
        Me.labFTDS = New System.Windows.Forms.Label()
        Me.txtFTDS = New System.Windows.Forms.TextBox()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.uProcesso = New Jallavik.Macchine.Forms.UI.Trees.ucProcessoMarcatura()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.bsLocaleStato = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsLocaleTipo = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsOggettoEsterno = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsNorma = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.panDS.SuspendLayout()
        Me.panTecnico.SuspendLayout()
        Me.P3.SuspendLayout()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsOggettoEsterno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsNorma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        '
        'labJunk
        '
        resources.ApplyResources(Me.labJunk, "labJunk")
        '
        'grdStats
        '
        Me.hlpProv.SetShowHelp(Me.grdStats, CType(resources.GetObject("grdStats.ShowHelp"), Boolean))
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Controls.Add(Me.P2)
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.hlpProv.SetShowHelp(Me.T1, CType(resources.GetObject("T1.ShowHelp"), Boolean))
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panCI)
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.hlpProv.SetShowHelp(Me.P1, CType(resources.GetObject("P1.ShowHelp"), Boolean))
        Me.P1.UseVisualStyleBackColor = True
        '
        'panCI
        '
        resources.ApplyResources(Me.panCI, "panCI")
        Me.panCI.Controls.Add(Me.labFTTitolo, 0, 0)
        Me.panCI.Controls.Add(Me.txtFTTitolo, 1, 0)
        Me.panCI.Controls.Add(Me.labFTTipo, 0, 1)
        Me.panCI.Controls.Add(Me.comFTTipo, 1, 1)
        Me.panCI.Controls.Add(Me.labFTStato, 2, 1)
        Me.panCI.Controls.Add(Me.comFTStato, 3, 1)
        Me.panCI.Controls.Add(Me.labFTLocale, 0, 2)
        Me.panCI.Controls.Add(Me.comFTLocale, 1, 2)
        Me.panCI.Controls.Add(Me.labGUIDNorma, 0, 3)
        Me.panCI.Controls.Add(Me.comGUIDNorma, 1, 3)
        Me.panCI.Controls.Add(Me.buGUIDNormaNull, 4, 3)
        Me.panCI.Controls.Add(Me.panDS, 0, 4)
        Me.panCI.Name = "panCI"
        Me.hlpProv.SetShowHelp(Me.panCI, CType(resources.GetObject("panCI.ShowHelp"), Boolean))
        '
        'labFTTitolo
        '
        resources.ApplyResources(Me.labFTTitolo, "labFTTitolo")
        Me.labFTTitolo.Name = "labFTTitolo"
        Me.hlpProv.SetShowHelp(Me.labFTTitolo, CType(resources.GetObject("labFTTitolo.ShowHelp"), Boolean))
        '
        'txtFTTitolo
        '
        Me.panCI.SetColumnSpan(Me.txtFTTitolo, 4)
        resources.ApplyResources(Me.txtFTTitolo, "txtFTTitolo")
        Me.txtFTTitolo.Name = "txtFTTitolo"
        Me.hlpProv.SetShowHelp(Me.txtFTTitolo, CType(resources.GetObject("txtFTTitolo.ShowHelp"), Boolean))
        '
        'labFTTipo
        '
        resources.ApplyResources(Me.labFTTipo, "labFTTipo")
        Me.labFTTipo.Name = "labFTTipo"
        Me.hlpProv.SetShowHelp(Me.labFTTipo, CType(resources.GetObject("labFTTipo.ShowHelp"), Boolean))
        '
        'comFTTipo
        '
        resources.ApplyResources(Me.comFTTipo, "comFTTipo")
        Me.comFTTipo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comFTTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comFTTipo.FormattingEnabled = True
        Me.comFTTipo.ImageList = Nothing
        Me.comFTTipo.Indent = 0
        Me.comFTTipo.LocaleImageList = Nothing
        Me.comFTTipo.Name = "comFTTipo"
        Me.hlpProv.SetShowHelp(Me.comFTTipo, CType(resources.GetObject("comFTTipo.ShowHelp"), Boolean))
        Me.comFTTipo.Tag = ""
        '
        'labFTStato
        '
        resources.ApplyResources(Me.labFTStato, "labFTStato")
        Me.labFTStato.Name = "labFTStato"
        Me.hlpProv.SetShowHelp(Me.labFTStato, CType(resources.GetObject("labFTStato.ShowHelp"), Boolean))
        '
        'comFTStato
        '
        Me.panCI.SetColumnSpan(Me.comFTStato, 2)
        resources.ApplyResources(Me.comFTStato, "comFTStato")
        Me.comFTStato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comFTStato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comFTStato.FormattingEnabled = True
        Me.comFTStato.ImageList = Nothing
        Me.comFTStato.Indent = 0
        Me.comFTStato.LocaleImageList = Nothing
        Me.comFTStato.Name = "comFTStato"
        Me.hlpProv.SetShowHelp(Me.comFTStato, CType(resources.GetObject("comFTStato.ShowHelp"), Boolean))
        Me.comFTStato.Tag = ""
        '
        'labFTLocale
        '
        resources.ApplyResources(Me.labFTLocale, "labFTLocale")
        Me.labFTLocale.Name = "labFTLocale"
        Me.hlpProv.SetShowHelp(Me.labFTLocale, CType(resources.GetObject("labFTLocale.ShowHelp"), Boolean))
        '
        'comFTLocale
        '
        Me.panCI.SetColumnSpan(Me.comFTLocale, 4)
        resources.ApplyResources(Me.comFTLocale, "comFTLocale")
        Me.comFTLocale.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comFTLocale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comFTLocale.FormattingEnabled = True
        Me.comFTLocale.ImageList = Nothing
        Me.comFTLocale.Indent = 0
        Me.comFTLocale.LocaleImageList = Nothing
        Me.comFTLocale.Name = "comFTLocale"
        Me.hlpProv.SetShowHelp(Me.comFTLocale, CType(resources.GetObject("comFTLocale.ShowHelp"), Boolean))
        '
        'labGUIDNorma
        '
        resources.ApplyResources(Me.labGUIDNorma, "labGUIDNorma")
        Me.labGUIDNorma.Name = "labGUIDNorma"
        Me.hlpProv.SetShowHelp(Me.labGUIDNorma, CType(resources.GetObject("labGUIDNorma.ShowHelp"), Boolean))
        '
        'comGUIDNorma
        '
        Me.panCI.SetColumnSpan(Me.comGUIDNorma, 3)
        resources.ApplyResources(Me.comGUIDNorma, "comGUIDNorma")
        Me.comGUIDNorma.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comGUIDNorma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comGUIDNorma.DropDownWidth = 400
        Me.comGUIDNorma.FormattingEnabled = True
        Me.comGUIDNorma.ImageList = Nothing
        Me.comGUIDNorma.Indent = 0
        Me.comGUIDNorma.LocaleImageList = Nothing
        Me.comGUIDNorma.Name = "comGUIDNorma"
        Me.hlpProv.SetShowHelp(Me.comGUIDNorma, CType(resources.GetObject("comGUIDNorma.ShowHelp"), Boolean))
        Me.comGUIDNorma.Tag = "GUID_Norma"
        '
        'buGUIDNormaNull
        '
        resources.ApplyResources(Me.buGUIDNormaNull, "buGUIDNormaNull")
        Me.buGUIDNormaNull.Name = "buGUIDNormaNull"
        Me.hlpProv.SetShowHelp(Me.buGUIDNormaNull, CType(resources.GetObject("buGUIDNormaNull.ShowHelp"), Boolean))
        Me.buGUIDNormaNull.UseVisualStyleBackColor = True
        '
        'panDS
        '
        Me.panCI.SetColumnSpan(Me.panDS, 6)
        Me.panDS.Controls.Add(Me.panTecnico)
        resources.ApplyResources(Me.panDS, "panDS")
        Me.panDS.Name = "panDS"
        Me.hlpProv.SetShowHelp(Me.panDS, CType(resources.GetObject("panDS.ShowHelp"), Boolean))
        Me.panDS.TabStop = False
        '
        'panTecnico
        '
        resources.ApplyResources(Me.panTecnico, "panTecnico")
        Me.panTecnico.Controls.Add(Me.labFirma, 0, 0)
        Me.panTecnico.Controls.Add(Me.txtFirma, 1, 0)
        Me.panTecnico.Controls.Add(Me.labMansione, 0, 1)
        Me.panTecnico.Controls.Add(Me.txtMansione, 1, 1)
        Me.panTecnico.Controls.Add(Me.labFTCI, 0, 2)
        Me.panTecnico.Controls.Add(Me.txtFTCI, 1, 2)
        Me.panTecnico.Controls.Add(Me.labFTDS, 0, 3)
        Me.panTecnico.Controls.Add(Me.txtFTDS, 0, 4)
        Me.panTecnico.Name = "panTecnico"
        Me.hlpProv.SetShowHelp(Me.panTecnico, CType(resources.GetObject("panTecnico.ShowHelp"), Boolean))
        '
        'labFirma
        '
        resources.ApplyResources(Me.labFirma, "labFirma")
        Me.labFirma.Name = "labFirma"
        Me.hlpProv.SetShowHelp(Me.labFirma, CType(resources.GetObject("labFirma.ShowHelp"), Boolean))
        '
        'txtFirma
        '
        resources.ApplyResources(Me.txtFirma, "txtFirma")
        Me.txtFirma.Name = "txtFirma"
        Me.hlpProv.SetShowHelp(Me.txtFirma, CType(resources.GetObject("txtFirma.ShowHelp"), Boolean))
        Me.txtFirma.Tag = "Firma"
        '
        'labMansione
        '
        resources.ApplyResources(Me.labMansione, "labMansione")
        Me.labMansione.Name = "labMansione"
        Me.hlpProv.SetShowHelp(Me.labMansione, CType(resources.GetObject("labMansione.ShowHelp"), Boolean))
        '
        'txtMansione
        '
        resources.ApplyResources(Me.txtMansione, "txtMansione")
        Me.txtMansione.Name = "txtMansione"
        Me.hlpProv.SetShowHelp(Me.txtMansione, CType(resources.GetObject("txtMansione.ShowHelp"), Boolean))
        Me.txtMansione.Tag = "Mansione"
        '
        'labFTCI
        '
        resources.ApplyResources(Me.labFTCI, "labFTCI")
        Me.labFTCI.Name = "labFTCI"
        Me.hlpProv.SetShowHelp(Me.labFTCI, CType(resources.GetObject("labFTCI.ShowHelp"), Boolean))
        '
        'txtFTCI
        '
        resources.ApplyResources(Me.txtFTCI, "txtFTCI")
        Me.txtFTCI.Name = "txtFTCI"
        Me.hlpProv.SetShowHelp(Me.txtFTCI, CType(resources.GetObject("txtFTCI.ShowHelp"), Boolean))
        '
        'labFTDS
        '
        resources.ApplyResources(Me.labFTDS, "labFTDS")
        Me.panTecnico.SetColumnSpan(Me.labFTDS, 2)
        Me.labFTDS.Name = "labFTDS"
        Me.hlpProv.SetShowHelp(Me.labFTDS, CType(resources.GetObject("labFTDS.ShowHelp"), Boolean))
        '
        'txtFTDS
        '
        Me.panTecnico.SetColumnSpan(Me.txtFTDS, 2)
        resources.ApplyResources(Me.txtFTDS, "txtFTDS")
        Me.txtFTDS.Name = "txtFTDS"
        Me.hlpProv.SetShowHelp(Me.txtFTDS, CType(resources.GetObject("txtFTDS.ShowHelp"), Boolean))
        Me.txtFTDS.Tag = "DS"
        '
        'P3
        '
        Me.P3.Controls.Add(Me.uProcesso)
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.Name = "P3"
        Me.hlpProv.SetShowHelp(Me.P3, CType(resources.GetObject("P3.ShowHelp"), Boolean))
        Me.P3.UseVisualStyleBackColor = True
        '
        'uProcesso
        '
        resources.ApplyResources(Me.uProcesso, "uProcesso")
        Me.uProcesso.Name = "uProcesso"
        Me.hlpProv.SetShowHelp(Me.uProcesso, CType(resources.GetObject("uProcesso.ShowHelp"), Boolean))
        '
        'P2
        '
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
        '
        'frmProVRSCX
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Name = "frmProVRSCX"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.Controls.SetChildIndex(Me.panTitolo, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panCI.ResumeLayout(False)
        Me.panCI.PerformLayout()
        Me.panDS.ResumeLayout(False)
        Me.panDS.PerformLayout()
        Me.panTecnico.ResumeLayout(False)
        Me.panTecnico.PerformLayout()
        Me.P3.ResumeLayout(False)
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsOggettoEsterno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsNorma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents panCI As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labFTTitolo As System.Windows.Forms.Label
    Friend WithEvents txtFTTitolo As System.Windows.Forms.TextBox
    Friend WithEvents labFTStato As System.Windows.Forms.Label
    Friend WithEvents comFTStato As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents labFTTipo As System.Windows.Forms.Label
    Friend WithEvents comFTTipo As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents labFTLocale As System.Windows.Forms.Label
    Friend WithEvents labGUIDNorma As System.Windows.Forms.Label
    Friend WithEvents comGUIDNorma As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents comFTLocale As Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox
    Friend WithEvents panDS As System.Windows.Forms.GroupBox
    Friend WithEvents panTecnico As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labFirma As System.Windows.Forms.Label
    Friend WithEvents txtFirma As System.Windows.Forms.TextBox
    Friend WithEvents labMansione As System.Windows.Forms.Label
    Friend WithEvents txtMansione As System.Windows.Forms.TextBox
    Friend WithEvents labFTCI As System.Windows.Forms.Label
    Friend WithEvents labFTDS As System.Windows.Forms.Label
    Friend WithEvents txtFTDS As System.Windows.Forms.TextBox
    Friend WithEvents txtFTCI As System.Windows.Forms.TextBox
    Friend WithEvents bsLocaleStato As System.Windows.Forms.BindingSource
    Friend WithEvents bsLocaleTipo As System.Windows.Forms.BindingSource
    Friend WithEvents bsOggettoEsterno As System.Windows.Forms.BindingSource
    Friend WithEvents bsNorma As System.Windows.Forms.BindingSource
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents uProcesso As Jallavik.Macchine.Forms.UI.Trees.ucProcessoMarcatura
    Friend WithEvents buGUIDNormaNull As System.Windows.Forms.Button
End Class
