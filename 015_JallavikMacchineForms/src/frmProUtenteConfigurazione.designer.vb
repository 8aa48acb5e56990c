<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.Jallavik.Framework.App.CALVIVANWindowAttribute("UtenteConfigurazione.pro", False)> _
Partial Class frmProUtenteConfigurazione
    Inherits Global.Jallavik.Macchine.Core.WinManager.Forms.frmPro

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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla tramite l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProUtenteConfigurazione))
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.panDS = New System.Windows.Forms.GroupBox()
        Me.panArea = New System.Windows.Forms.TableLayoutPanel()
        Me.txtValore = New System.Windows.Forms.TextBox()
        Me.labValore = New System.Windows.Forms.Label()
        Me.opiGlobal = New System.Windows.Forms.RadioButton()
        Me.opiUtente = New System.Windows.Forms.RadioButton()
        Me.comGUIDP_Utente = New Global.Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtDato = New System.Windows.Forms.TextBox()
        Me.labTipo = New System.Windows.Forms.Label()
        Me.comTipo = New System.Windows.Forms.ComboBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.panDS.SuspendLayout()
        Me.panArea.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'picIco
        '
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Forms.My.Resources.Resources.autSistemas32
        '
        'panTitolo
        '
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        '
        'labJunk
        '
        resources.ApplyResources(Me.labJunk, "labJunk")
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.hlpProv.SetShowHelp(Me.T1, CType(resources.GetObject("T1.ShowHelp"), Boolean))
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panCI)
        Me.hlpProv.SetHelpKeyword(Me.P1, resources.GetString("P1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P1, CType(resources.GetObject("P1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.hlpProv.SetShowHelp(Me.P1, CType(resources.GetObject("P1.ShowHelp"), Boolean))
        Me.P1.UseVisualStyleBackColor = True
        '
        'panCI
        '
        resources.ApplyResources(Me.panCI, "panCI")
        Me.panCI.Controls.Add(Me.labCI, 0, 0)
        Me.panCI.Controls.Add(Me.txtDato, 1, 0)
        Me.panCI.Controls.Add(Me.labTipo, 2, 0)
        Me.panCI.Controls.Add(Me.comTipo, 3, 0)
        Me.panCI.Controls.Add(Me.panDS, 0, 1)
        Me.panCI.Name = "panCI"
        Me.hlpProv.SetShowHelp(Me.panCI, CType(resources.GetObject("panCI.ShowHelp"), Boolean))
        Me.panCI.SetColumnSpan(Me.panDS, 4)
        '
        'panDS
        '
        Me.panDS.Controls.Add(Me.panArea)
        resources.ApplyResources(Me.panDS, "panDS")
        Me.panDS.Name = "panDS"
        Me.hlpProv.SetShowHelp(Me.panDS, CType(resources.GetObject("panDS.ShowHelp"), Boolean))
        Me.panDS.TabStop = False
        '
        'panArea
        '
        resources.ApplyResources(Me.panArea, "panArea")
        Me.panArea.Controls.Add(Me.opiGlobal, 0, 0)
        Me.panArea.Controls.Add(Me.opiUtente, 1, 0)
        Me.panArea.Controls.Add(Me.comGUIDP_Utente, 2, 0)
        Me.panArea.Controls.Add(Me.labValore, 0, 1)
        Me.panArea.Controls.Add(Me.txtValore, 0, 2)
        Me.panArea.Name = "panArea"
        Me.hlpProv.SetShowHelp(Me.panArea, CType(resources.GetObject("panArea.ShowHelp"), Boolean))
        Me.panArea.SetColumnSpan(Me.txtValore, 3)
        '
        'txtValore
        '
        resources.ApplyResources(Me.txtValore, "txtValore")
        Me.txtValore.Name = "txtValore"
        Me.hlpProv.SetShowHelp(Me.txtValore, CType(resources.GetObject("txtValore.ShowHelp"), Boolean))
        Me.txtValore.Tag = "Valore"
        '
        'labValore
        '
        resources.ApplyResources(Me.labValore, "labValore")
        Me.panArea.SetColumnSpan(Me.labValore, 3)
        Me.labValore.Name = "labValore"
        Me.hlpProv.SetShowHelp(Me.labValore, CType(resources.GetObject("labValore.ShowHelp"), Boolean))
        '
        'opiGlobal
        '
        resources.ApplyResources(Me.opiGlobal, "opiGlobal")
        Me.opiGlobal.Checked = True
        Me.opiGlobal.Name = "opiGlobal"
        Me.hlpProv.SetShowHelp(Me.opiGlobal, CType(resources.GetObject("opiGlobal.ShowHelp"), Boolean))
        Me.opiGlobal.TabStop = True
        Me.opiGlobal.UseVisualStyleBackColor = True
        '
        'opiUtente
        '
        resources.ApplyResources(Me.opiUtente, "opiUtente")
        Me.opiUtente.Name = "opiUtente"
        Me.hlpProv.SetShowHelp(Me.opiUtente, CType(resources.GetObject("opiUtente.ShowHelp"), Boolean))
        Me.opiUtente.UseVisualStyleBackColor = True
        '
        'comGUIDP_Utente
        '
        resources.ApplyResources(Me.comGUIDP_Utente, "comGUIDP_Utente")
        Me.comGUIDP_Utente.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comGUIDP_Utente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comGUIDP_Utente.DropDownWidth = 200
        Me.comGUIDP_Utente.FormattingEnabled = True
        Me.comGUIDP_Utente.ImageList = Nothing
        Me.comGUIDP_Utente.Indent = 0
        Me.comGUIDP_Utente.Name = "comGUIDP_Utente"
        Me.hlpProv.SetShowHelp(Me.comGUIDP_Utente, CType(resources.GetObject("comGUIDP_Utente.ShowHelp"), Boolean))
        Me.comGUIDP_Utente.Tag = "GUIDP_Utente"
        '
        'labCI
        '
        resources.ApplyResources(Me.labCI, "labCI")
        Me.labCI.Name = "labCI"
        Me.hlpProv.SetShowHelp(Me.labCI, CType(resources.GetObject("labCI.ShowHelp"), Boolean))
        '
        'txtDato
        '
        Me.txtDato.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtDato.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        resources.ApplyResources(Me.txtDato, "txtDato")
        Me.txtDato.Name = "txtDato"
        Me.hlpProv.SetShowHelp(Me.txtDato, CType(resources.GetObject("txtDato.ShowHelp"), Boolean))
        Me.txtDato.Tag = "Dato"
        '
        'labTipo
        '
        resources.ApplyResources(Me.labTipo, "labTipo")
        Me.labTipo.Name = "labTipo"
        Me.hlpProv.SetShowHelp(Me.labTipo, CType(resources.GetObject("labTipo.ShowHelp"), Boolean))
        '
        'comTipo
        '
        resources.ApplyResources(Me.comTipo, "comTipo")
        Me.comTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTipo.FormattingEnabled = True
        Me.comTipo.Name = "comTipo"
        Me.hlpProv.SetShowHelp(Me.comTipo, CType(resources.GetObject("comTipo.ShowHelp"), Boolean))
        '
        'P2
        '
        Me.hlpProv.SetHelpKeyword(Me.P2, resources.GetString("P2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P2, CType(resources.GetObject("P2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Name = "panMain"
        '
        'frmProUtenteConfigurazione
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Name = "frmProUtenteConfigurazione"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.Controls.SetChildIndex(Me.panTitolo, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.P1.PerformLayout()
        Me.panCI.ResumeLayout(False)
        Me.panCI.PerformLayout()
        Me.panDS.ResumeLayout(False)
        Me.panArea.ResumeLayout(False)
        Me.panArea.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents panDS As System.Windows.Forms.GroupBox
    Friend WithEvents txtValore As System.Windows.Forms.TextBox
    Friend WithEvents labValore As System.Windows.Forms.Label
    Friend WithEvents panArea As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comGUIDP_Utente As Global.Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents panCI As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtDato As System.Windows.Forms.TextBox
    Friend WithEvents labTipo As System.Windows.Forms.Label
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents comTipo As System.Windows.Forms.ComboBox
    Friend WithEvents opiGlobal As System.Windows.Forms.RadioButton
    Friend WithEvents opiUtente As System.Windows.Forms.RadioButton
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel

End Class
