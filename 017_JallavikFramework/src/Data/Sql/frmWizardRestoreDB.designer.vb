Namespace Jallavik.Framework.Data.Sql
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWizardRestoreDB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizardRestoreDB))
        Me.wizMain = New Jallavik.Framework.UI.Wizard.Wizard()
        Me.pagMainFinish = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.infoFinish = New Jallavik.Framework.UI.Wizard.InfoPage()
        Me.pagSource = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.panSource = New System.Windows.Forms.TableLayoutPanel()
        Me.buBrowseServer = New System.Windows.Forms.Button()
        Me.txtSetDevice = New System.Windows.Forms.TextBox()
        Me.labSetDeviceInfo = New System.Windows.Forms.Label()
        Me.opiSetLast = New System.Windows.Forms.RadioButton()
        Me.opiSetSelected = New System.Windows.Forms.RadioButton()
        Me.buDefault = New System.Windows.Forms.Button()
        Me.grdSetHeader = New System.Windows.Forms.DataGridView()
        Me.heaSource = New Jallavik.Framework.UI.Wizard.Header()
        Me.pagRequirements = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.panRequirements = New System.Windows.Forms.TableLayoutPanel()
        Me.txtRequirements = New System.Windows.Forms.TextBox()
        Me.labRequirements = New System.Windows.Forms.Label()
        Me.cheAgreement = New System.Windows.Forms.CheckBox()
        Me.heaRequirements = New Jallavik.Framework.UI.Wizard.Header()
        Me.pagMainWelcome = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.infoWelcome = New Jallavik.Framework.UI.Wizard.InfoPage()
        Me.wizMain.SuspendLayout()
        Me.pagMainFinish.SuspendLayout()
        Me.pagSource.SuspendLayout()
        Me.panSource.SuspendLayout()
        CType(Me.grdSetHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagRequirements.SuspendLayout()
        Me.panRequirements.SuspendLayout()
        Me.pagMainWelcome.SuspendLayout()
        Me.SuspendLayout()
        '
        'wizMain
        '
        Me.wizMain.Controls.Add(Me.pagMainWelcome)
        Me.wizMain.Controls.Add(Me.pagMainFinish)
        Me.wizMain.Controls.Add(Me.pagSource)
        Me.wizMain.Controls.Add(Me.pagRequirements)
        resources.ApplyResources(Me.wizMain, "wizMain")
        Me.wizMain.Name = "wizMain"
        Me.wizMain.Pages.AddRange(New Jallavik.Framework.UI.Wizard.WizardPage() {Me.pagMainWelcome, Me.pagRequirements, Me.pagSource, Me.pagMainFinish})
        '
        'pagMainFinish
        '
        Me.pagMainFinish.Controls.Add(Me.infoFinish)
        resources.ApplyResources(Me.pagMainFinish, "pagMainFinish")
        Me.pagMainFinish.IsFinishPage = False
        Me.pagMainFinish.Name = "pagMainFinish"
        '
        'infoFinish
        '
        Me.infoFinish.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.infoFinish, "infoFinish")
        Me.infoFinish.Image = Global.My.Resources.Resources.frmWizardRestoreDBBanner
        Me.infoFinish.Name = "infoFinish"
        '
        'pagSource
        '
        Me.pagSource.Controls.Add(Me.panSource)
        Me.pagSource.Controls.Add(Me.heaSource)
        resources.ApplyResources(Me.pagSource, "pagSource")
        Me.pagSource.IsFinishPage = False
        Me.pagSource.Name = "pagSource"
        '
        'panSource
        '
        resources.ApplyResources(Me.panSource, "panSource")
        Me.panSource.Controls.Add(Me.buBrowseServer, 1, 1)
        Me.panSource.Controls.Add(Me.txtSetDevice, 0, 1)
        Me.panSource.Controls.Add(Me.labSetDeviceInfo, 0, 0)
        Me.panSource.Controls.Add(Me.opiSetLast, 0, 2)
        Me.panSource.Controls.Add(Me.opiSetSelected, 0, 3)
        Me.panSource.Controls.Add(Me.buDefault, 2, 1)
        Me.panSource.Controls.Add(Me.grdSetHeader, 0, 4)
        Me.panSource.Name = "panSource"
        '
        'buBrowseServer
        '
        resources.ApplyResources(Me.buBrowseServer, "buBrowseServer")
        Me.buBrowseServer.Name = "buBrowseServer"
        Me.buBrowseServer.UseVisualStyleBackColor = True
        '
        'txtSetDevice
        '
        resources.ApplyResources(Me.txtSetDevice, "txtSetDevice")
        Me.txtSetDevice.Name = "txtSetDevice"
        Me.txtSetDevice.ReadOnly = True
        '
        'labSetDeviceInfo
        '
        resources.ApplyResources(Me.labSetDeviceInfo, "labSetDeviceInfo")
        Me.panSource.SetColumnSpan(Me.labSetDeviceInfo, 3)
        Me.labSetDeviceInfo.Name = "labSetDeviceInfo"
        '
        'opiSetLast
        '
        resources.ApplyResources(Me.opiSetLast, "opiSetLast")
        Me.opiSetLast.Checked = True
        Me.panSource.SetColumnSpan(Me.opiSetLast, 3)
        Me.opiSetLast.Name = "opiSetLast"
        Me.opiSetLast.TabStop = True
        Me.opiSetLast.UseVisualStyleBackColor = True
        '
        'opiSetSelected
        '
        resources.ApplyResources(Me.opiSetSelected, "opiSetSelected")
        Me.panSource.SetColumnSpan(Me.opiSetSelected, 3)
        Me.opiSetSelected.Name = "opiSetSelected"
        Me.opiSetSelected.UseVisualStyleBackColor = True
        '
        'buDefault
        '
        resources.ApplyResources(Me.buDefault, "buDefault")
        Me.buDefault.Name = "buDefault"
        Me.buDefault.UseVisualStyleBackColor = True
        '
        'grdSetHeader
        '
        Me.grdSetHeader.AllowUserToAddRows = False
        Me.grdSetHeader.AllowUserToDeleteRows = False
        Me.grdSetHeader.AllowUserToOrderColumns = True
        Me.grdSetHeader.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdSetHeader.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdSetHeader.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.grdSetHeader.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.panSource.SetColumnSpan(Me.grdSetHeader, 3)
        resources.ApplyResources(Me.grdSetHeader, "grdSetHeader")
        Me.grdSetHeader.Name = "grdSetHeader"
        Me.grdSetHeader.ReadOnly = True
        Me.grdSetHeader.RowHeadersVisible = False
        Me.grdSetHeader.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'heaSource
        '
        Me.heaSource.BackColor = System.Drawing.SystemColors.Control
        Me.heaSource.CausesValidation = False
        resources.ApplyResources(Me.heaSource, "heaSource")
        Me.heaSource.Image = Global.My.Resources.Resources.frmWizardRestoreDBs48
        Me.heaSource.Name = "heaSource"
        '
        'pagRequirements
        '
        Me.pagRequirements.Controls.Add(Me.panRequirements)
        Me.pagRequirements.Controls.Add(Me.heaRequirements)
        resources.ApplyResources(Me.pagRequirements, "pagRequirements")
        Me.pagRequirements.IsFinishPage = False
        Me.pagRequirements.Name = "pagRequirements"
        '
        'panRequirements
        '
        resources.ApplyResources(Me.panRequirements, "panRequirements")
        Me.panRequirements.Controls.Add(Me.txtRequirements, 0, 1)
        Me.panRequirements.Controls.Add(Me.labRequirements, 0, 0)
        Me.panRequirements.Controls.Add(Me.cheAgreement, 0, 2)
        Me.panRequirements.Name = "panRequirements"
        '
        'txtRequirements
        '
        resources.ApplyResources(Me.txtRequirements, "txtRequirements")
        Me.txtRequirements.Name = "txtRequirements"
        Me.txtRequirements.ReadOnly = True
        '
        'labRequirements
        '
        resources.ApplyResources(Me.labRequirements, "labRequirements")
        Me.labRequirements.Name = "labRequirements"
        '
        'cheAgreement
        '
        resources.ApplyResources(Me.cheAgreement, "cheAgreement")
        Me.cheAgreement.Name = "cheAgreement"
        Me.cheAgreement.UseVisualStyleBackColor = True
        '
        'heaRequirements
        '
        Me.heaRequirements.BackColor = System.Drawing.SystemColors.Control
        Me.heaRequirements.CausesValidation = False
        resources.ApplyResources(Me.heaRequirements, "heaRequirements")
        Me.heaRequirements.Image = Global.My.Resources.Resources.frmWizardRestoreDBs48
        Me.heaRequirements.Name = "heaRequirements"
        '
        'pagMainWelcome
        '
        Me.pagMainWelcome.Controls.Add(Me.infoWelcome)
        resources.ApplyResources(Me.pagMainWelcome, "pagMainWelcome")
        Me.pagMainWelcome.IsFinishPage = False
        Me.pagMainWelcome.Name = "pagMainWelcome"
        '
        'infoWelcome
        '
        Me.infoWelcome.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.infoWelcome, "infoWelcome")
        Me.infoWelcome.Image = Global.My.Resources.Resources.frmWizardRestoreDBBanner
        Me.infoWelcome.Name = "infoWelcome"
        '
        'frmWizardRestoreDB
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.wizMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmWizardRestoreDB"
        Me.wizMain.ResumeLayout(False)
        Me.pagMainFinish.ResumeLayout(False)
        Me.pagSource.ResumeLayout(False)
        Me.panSource.ResumeLayout(False)
        Me.panSource.PerformLayout()
        CType(Me.grdSetHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagRequirements.ResumeLayout(False)
        Me.panRequirements.ResumeLayout(False)
        Me.panRequirements.PerformLayout()
        Me.pagMainWelcome.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wizMain As Jallavik.Framework.UI.Wizard.Wizard
    Friend WithEvents pagMainWelcome As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents infoWelcome As Jallavik.Framework.UI.Wizard.InfoPage
    Friend WithEvents pagRequirements As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents heaRequirements As Jallavik.Framework.UI.Wizard.Header
    Friend WithEvents panRequirements As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtRequirements As System.Windows.Forms.TextBox
    Friend WithEvents labRequirements As System.Windows.Forms.Label
    Friend WithEvents cheAgreement As System.Windows.Forms.CheckBox
    Friend WithEvents pagSource As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents pagMainFinish As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents infoFinish As Jallavik.Framework.UI.Wizard.InfoPage
    Friend WithEvents heaSource As Jallavik.Framework.UI.Wizard.Header
    Friend WithEvents panSource As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buBrowseServer As System.Windows.Forms.Button
    Friend WithEvents txtSetDevice As System.Windows.Forms.TextBox
    Friend WithEvents labSetDeviceInfo As System.Windows.Forms.Label
    Friend WithEvents opiSetLast As System.Windows.Forms.RadioButton
    Friend WithEvents opiSetSelected As System.Windows.Forms.RadioButton
    Friend WithEvents buDefault As System.Windows.Forms.Button
    Friend WithEvents grdSetHeader As System.Windows.Forms.DataGridView
End Class
End Namespace
