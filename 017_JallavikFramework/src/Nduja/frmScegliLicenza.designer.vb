Namespace Jallavik.Framework.Nduja
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScegliLicenza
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScegliLicenza))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.labWarning1 = New System.Windows.Forms.Label()
        Me.grdLicences = New Jallavik.Framework.UI.ucDataListView()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.buRevoke = New System.Windows.Forms.Button()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        CType(Me.grdLicences, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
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
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.Name = "labJunk"
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.labWarning1, 0, 0)
        Me.panMain.Controls.Add(Me.grdLicences, 0, 1)
        Me.panMain.Controls.Add(Me.panConsole, 0, 2)
        Me.panMain.Name = "panMain"
        '
        'labWarning1
        '
        resources.ApplyResources(Me.labWarning1, "labWarning1")
        Me.labWarning1.BackColor = System.Drawing.Color.Transparent
        Me.labWarning1.Name = "labWarning1"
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
        Me.panConsole.Controls.Add(Me.buOk, 3, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 4, 0)
        Me.panConsole.Controls.Add(Me.buRevoke, 1, 0)
        Me.panConsole.Controls.Add(Me.buHelp, 0, 0)
        Me.panConsole.Name = "panConsole"
        '
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOk.Name = "buOk"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'buRevoke
        '
        Me.buRevoke.DialogResult = System.Windows.Forms.DialogResult.Abort
        resources.ApplyResources(Me.buRevoke, "buRevoke")
        Me.buRevoke.Name = "buRevoke"
        Me.buRevoke.UseVisualStyleBackColor = True
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'frmScegliLicenza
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
        Me.Name = "frmScegliLicenza"
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        CType(Me.grdLicences, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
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
    Friend WithEvents grdLicences As Framework.UI.ucDataListView
    Friend WithEvents buRevoke As System.Windows.Forms.Button
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
End Namespace
