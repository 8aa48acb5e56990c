Namespace Jallavik.Framework.Nduja
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRevocaLicenza
    Inherits System.Windows.Forms.Form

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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRevocaLicenza))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.labWarning1 = New System.Windows.Forms.Label()
        Me.grdLicences = New Jallavik.Framework.UI.ucDataListView()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.panWarning = New System.Windows.Forms.TableLayoutPanel()
        Me.labWarning2 = New System.Windows.Forms.Label()
        Me.picWarning = New System.Windows.Forms.PictureBox()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        CType(Me.grdLicences, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.panWarning.SuspendLayout()
        CType(Me.picWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        Me.hlpProv.SetShowHelp(Me.panTitolo, CType(resources.GetObject("panTitolo.ShowHelp"), Boolean))
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.Name = "labJunk"
        Me.hlpProv.SetShowHelp(Me.labJunk, CType(resources.GetObject("labJunk.ShowHelp"), Boolean))
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.hlpProv.SetShowHelp(Me.picIco, CType(resources.GetObject("picIco.ShowHelp"), Boolean))
        Me.picIco.TabStop = False
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.labWarning1, 0, 0)
        Me.panMain.Controls.Add(Me.grdLicences, 0, 1)
        Me.panMain.Controls.Add(Me.panConsole, 0, 3)
        Me.panMain.Controls.Add(Me.panWarning, 0, 2)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'labWarning1
        '
        resources.ApplyResources(Me.labWarning1, "labWarning1")
        Me.labWarning1.BackColor = System.Drawing.Color.Transparent
        Me.labWarning1.Name = "labWarning1"
        Me.hlpProv.SetShowHelp(Me.labWarning1, CType(resources.GetObject("labWarning1.ShowHelp"), Boolean))
        '
        'grdLicences
        '
        Me.grdLicences.AllowWordWrap = False
        Me.grdLicences.BindingSourceDataMember = Nothing
        Me.grdLicences.BindingSourceDataSource = Nothing
        Me.grdLicences.BindingSourceFilter = Nothing
        Me.grdLicences.ColumnCheckVisible = False
        Me.grdLicences.ColumnIconVisible = False
        Me.grdLicences.ColumnRadioVisible = False
        Me.grdLicences.DataSource = Nothing
        resources.ApplyResources(Me.grdLicences, "grdLicences")
        Me.grdLicences.FullRowSelect = True
        Me.grdLicences.GridLines = True
        Me.grdLicences.HideSelection = False
        Me.grdLicences.MultiSelect = False
        Me.grdLicences.Name = "grdLicences"
        Me.grdLicences.Overlay = Nothing
        Me.grdLicences.OwnerDraw = True
        Me.grdLicences.PrimaryKeyName = "GUID"
        Me.grdLicences.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdLicences.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdLicences.ShowCommandMenuOnRightClick = True
        Me.hlpProv.SetShowHelp(Me.grdLicences, CType(resources.GetObject("grdLicences.ShowHelp"), Boolean))
        Me.grdLicences.TableLayout = Nothing
        Me.grdLicences.TintSortColumn = True
        Me.grdLicences.UseCompatibleStateImageBehavior = False
        Me.grdLicences.UseCustomSelectionColors = True
        Me.grdLicences.UseFiltering = True
        Me.grdLicences.View = System.Windows.Forms.View.Details
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buOk, 2, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 3, 0)
        Me.panConsole.Controls.Add(Me.buHelp, 0, 0)
        Me.panConsole.Name = "panConsole"
        Me.hlpProv.SetShowHelp(Me.panConsole, CType(resources.GetObject("panConsole.ShowHelp"), Boolean))
        '
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, CType(resources.GetObject("buOk.ShowHelp"), Boolean))
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, CType(resources.GetObject("buHelp.ShowHelp"), Boolean))
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'panWarning
        '
        resources.ApplyResources(Me.panWarning, "panWarning")
        Me.panWarning.Controls.Add(Me.labWarning2, 1, 0)
        Me.panWarning.Controls.Add(Me.picWarning, 0, 0)
        Me.panWarning.Name = "panWarning"
        Me.hlpProv.SetShowHelp(Me.panWarning, CType(resources.GetObject("panWarning.ShowHelp"), Boolean))
        '
        'labWarning2
        '
        resources.ApplyResources(Me.labWarning2, "labWarning2")
        Me.labWarning2.BackColor = System.Drawing.Color.Transparent
        Me.labWarning2.Name = "labWarning2"
        Me.hlpProv.SetShowHelp(Me.labWarning2, CType(resources.GetObject("labWarning2.ShowHelp"), Boolean))
        '
        'picWarning
        '
        resources.ApplyResources(Me.picWarning, "picWarning")
        Me.picWarning.Name = "picWarning"
        Me.hlpProv.SetShowHelp(Me.picWarning, CType(resources.GetObject("picWarning.ShowHelp"), Boolean))
        Me.picWarning.TabStop = False
        '
        'frmRevocaLicenza
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRevocaLicenza"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        CType(Me.grdLicences, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.panWarning.ResumeLayout(False)
        Me.panWarning.PerformLayout()
        CType(Me.picWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Friend WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labWarning1 As System.Windows.Forms.Label
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents labWarning2 As System.Windows.Forms.Label
    Friend WithEvents panWarning As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picWarning As System.Windows.Forms.PictureBox
    Friend WithEvents grdLicences As Jallavik.Framework.UI.ucDataListView
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
End Namespace
