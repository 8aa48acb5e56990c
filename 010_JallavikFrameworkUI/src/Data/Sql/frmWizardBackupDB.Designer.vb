Namespace Data.Sql
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWizardBackupDB
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    'ATTENZIONE: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizardBackupDB))
        Me.wizMain = New Jallavik.Framework.UI.Wizard.Wizard()
        Me.pagMainWelcome = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.infoWelcome = New Jallavik.Framework.UI.Wizard.InfoPage()
        Me.pagMainFinish = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.infoFinish = New Jallavik.Framework.UI.Wizard.InfoPage()
        Me.pagDestination = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.heaDestination = New Jallavik.Framework.UI.Wizard.Header()
        Me.panDestination = New System.Windows.Forms.TableLayoutPanel()
        Me.buBrowseServer = New System.Windows.Forms.Button()
        Me.txtSetDevice = New System.Windows.Forms.TextBox()
        Me.labSetDeviceInfo = New System.Windows.Forms.Label()
        Me.opiSetAppend = New System.Windows.Forms.RadioButton()
        Me.opiSetOverride = New System.Windows.Forms.RadioButton()
        Me.buDefault = New System.Windows.Forms.Button()
        Me.grdSetHeader = New System.Windows.Forms.DataGridView()
        Me.pagSetDetails = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.panSetDetails = New System.Windows.Forms.TableLayoutPanel()
        Me.labSetName = New System.Windows.Forms.Label()
        Me.txtSetName = New System.Windows.Forms.TextBox()
        Me.labSetDescription = New System.Windows.Forms.Label()
        Me.txtSetDescription = New System.Windows.Forms.TextBox()
        Me.heaSetDetails = New Jallavik.Framework.UI.Wizard.Header()
        Me.pagRequirements = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.panRequirements = New System.Windows.Forms.TableLayoutPanel()
        Me.txtRequirements = New System.Windows.Forms.TextBox()
        Me.labRequirements = New System.Windows.Forms.Label()
        Me.cheAgreement = New System.Windows.Forms.CheckBox()
        Me.heaRequirements = New Jallavik.Framework.UI.Wizard.Header()
        Me.wizMain.SuspendLayout()
        Me.pagMainWelcome.SuspendLayout()
        Me.pagMainFinish.SuspendLayout()
        Me.pagDestination.SuspendLayout()
        Me.panDestination.SuspendLayout()
        CType(Me.grdSetHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagSetDetails.SuspendLayout()
        Me.panSetDetails.SuspendLayout()
        Me.pagRequirements.SuspendLayout()
        Me.panRequirements.SuspendLayout()
        Me.SuspendLayout()
        '
        'wizMain
        '
        Me.wizMain.Controls.Add(Me.pagMainWelcome)
        Me.wizMain.Controls.Add(Me.pagMainFinish)
        Me.wizMain.Controls.Add(Me.pagDestination)
        Me.wizMain.Controls.Add(Me.pagSetDetails)
        Me.wizMain.Controls.Add(Me.pagRequirements)
        resources.ApplyResources(Me.wizMain, "wizMain")
        Me.wizMain.Name = "wizMain"
        Me.wizMain.Pages.AddRange(New Jallavik.Framework.UI.Wizard.WizardPage() {Me.pagMainWelcome, Me.pagRequirements, Me.pagSetDetails, Me.pagDestination, Me.pagMainFinish})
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
        Me.infoWelcome.Image = My.Resources.Resources.frmWizardBackupDBBanner
        Me.infoWelcome.Name = "infoWelcome"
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
        Me.infoFinish.Image = My.Resources.Resources.frmWizardBackupDBBanner
        Me.infoFinish.Name = "infoFinish"
        '
        'pagDestination
        '
        Me.pagDestination.Controls.Add(Me.heaDestination)
        Me.pagDestination.Controls.Add(Me.panDestination)
        resources.ApplyResources(Me.pagDestination, "pagDestination")
        Me.pagDestination.IsFinishPage = False
        Me.pagDestination.Name = "pagDestination"
        '
        'heaDestination
        '
        Me.heaDestination.BackColor = System.Drawing.SystemColors.Control
        Me.heaDestination.CausesValidation = False
        resources.ApplyResources(Me.heaDestination, "heaDestination")
        Me.heaDestination.Image = My.Resources.Resources.frmWizardBackupDBs48
        Me.heaDestination.Name = "heaDestination"
        '
        'panDestination
        '
        resources.ApplyResources(Me.panDestination, "panDestination")
        Me.panDestination.Controls.Add(Me.buBrowseServer, 1, 1)
        Me.panDestination.Controls.Add(Me.txtSetDevice, 0, 1)
        Me.panDestination.Controls.Add(Me.labSetDeviceInfo, 0, 0)
        Me.panDestination.Controls.Add(Me.opiSetAppend, 0, 3)
        Me.panDestination.Controls.Add(Me.opiSetOverride, 0, 2)
        Me.panDestination.Controls.Add(Me.buDefault, 2, 1)
        Me.panDestination.Controls.Add(Me.grdSetHeader, 0, 4)
        Me.panDestination.Name = "panDestination"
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
        Me.panDestination.SetColumnSpan(Me.labSetDeviceInfo, 3)
        Me.labSetDeviceInfo.Name = "labSetDeviceInfo"
        '
        'opiSetAppend
        '
        resources.ApplyResources(Me.opiSetAppend, "opiSetAppend")
        Me.opiSetAppend.Checked = True
        Me.panDestination.SetColumnSpan(Me.opiSetAppend, 3)
        Me.opiSetAppend.Name = "opiSetAppend"
        Me.opiSetAppend.TabStop = True
        Me.opiSetAppend.UseVisualStyleBackColor = True
        '
        'opiSetOverride
        '
        resources.ApplyResources(Me.opiSetOverride, "opiSetOverride")
        Me.panDestination.SetColumnSpan(Me.opiSetOverride, 3)
        Me.opiSetOverride.Name = "opiSetOverride"
        Me.opiSetOverride.UseVisualStyleBackColor = True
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
        Me.panDestination.SetColumnSpan(Me.grdSetHeader, 3)
        resources.ApplyResources(Me.grdSetHeader, "grdSetHeader")
        Me.grdSetHeader.Name = "grdSetHeader"
        Me.grdSetHeader.ReadOnly = True
        Me.grdSetHeader.RowHeadersVisible = False
        Me.grdSetHeader.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'pagSetDetails
        '
        Me.pagSetDetails.Controls.Add(Me.panSetDetails)
        Me.pagSetDetails.Controls.Add(Me.heaSetDetails)
        resources.ApplyResources(Me.pagSetDetails, "pagSetDetails")
        Me.pagSetDetails.IsFinishPage = False
        Me.pagSetDetails.Name = "pagSetDetails"
        '
        'panSetDetails
        '
        resources.ApplyResources(Me.panSetDetails, "panSetDetails")
        Me.panSetDetails.Controls.Add(Me.labSetName, 0, 0)
        Me.panSetDetails.Controls.Add(Me.txtSetName, 0, 1)
        Me.panSetDetails.Controls.Add(Me.labSetDescription, 0, 2)
        Me.panSetDetails.Controls.Add(Me.txtSetDescription, 0, 3)
        Me.panSetDetails.Name = "panSetDetails"
        '
        'labSetName
        '
        resources.ApplyResources(Me.labSetName, "labSetName")
        Me.labSetName.Name = "labSetName"
        '
        'txtSetName
        '
        resources.ApplyResources(Me.txtSetName, "txtSetName")
        Me.txtSetName.Name = "txtSetName"
        '
        'labSetDescription
        '
        resources.ApplyResources(Me.labSetDescription, "labSetDescription")
        Me.labSetDescription.Name = "labSetDescription"
        '
        'txtSetDescription
        '
        resources.ApplyResources(Me.txtSetDescription, "txtSetDescription")
        Me.txtSetDescription.Name = "txtSetDescription"
        '
        'heaSetDetails
        '
        Me.heaSetDetails.BackColor = System.Drawing.SystemColors.Control
        Me.heaSetDetails.CausesValidation = False
        resources.ApplyResources(Me.heaSetDetails, "heaSetDetails")
        Me.heaSetDetails.Image = My.Resources.Resources.frmWizardBackupDBs48
        Me.heaSetDetails.Name = "heaSetDetails"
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
        Me.heaRequirements.Image = My.Resources.Resources.frmWizardBackupDBs48
        Me.heaRequirements.Name = "heaRequirements"
        '
        'frmWizardBackupDB
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.wizMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmWizardBackupDB"
        Me.wizMain.ResumeLayout(False)
        Me.pagMainWelcome.ResumeLayout(False)
        Me.pagMainFinish.ResumeLayout(False)
        Me.pagDestination.ResumeLayout(False)
        Me.panDestination.ResumeLayout(False)
        Me.panDestination.PerformLayout()
        CType(Me.grdSetHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagSetDetails.ResumeLayout(False)
        Me.panSetDetails.ResumeLayout(False)
        Me.panSetDetails.PerformLayout()
        Me.pagRequirements.ResumeLayout(False)
        Me.panRequirements.ResumeLayout(False)
        Me.panRequirements.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wizMain As Jallavik.Framework.UI.Wizard.Wizard
    Friend WithEvents pagMainWelcome As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents infoWelcome As Jallavik.Framework.UI.Wizard.InfoPage
    Friend WithEvents pagRequirements As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents heaRequirements As Jallavik.Framework.UI.Wizard.Header
    Friend WithEvents pagSetDetails As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents heaSetDetails As Jallavik.Framework.UI.Wizard.Header
    Friend WithEvents pagMainFinish As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents infoFinish As Jallavik.Framework.UI.Wizard.InfoPage
    Friend WithEvents txtRequirements As System.Windows.Forms.TextBox
    Friend WithEvents panRequirements As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labRequirements As System.Windows.Forms.Label
    Friend WithEvents cheAgreement As System.Windows.Forms.CheckBox
    Friend WithEvents panSetDetails As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labSetDeviceInfo As System.Windows.Forms.Label
    Friend WithEvents txtSetDevice As System.Windows.Forms.TextBox
    Friend WithEvents buBrowseServer As System.Windows.Forms.Button
    Friend WithEvents pagDestination As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents heaDestination As Jallavik.Framework.UI.Wizard.Header
    Friend WithEvents panDestination As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents opiSetAppend As System.Windows.Forms.RadioButton
    Friend WithEvents opiSetOverride As System.Windows.Forms.RadioButton
    Friend WithEvents labSetName As System.Windows.Forms.Label
    Friend WithEvents txtSetName As System.Windows.Forms.TextBox
    Friend WithEvents labSetDescription As System.Windows.Forms.Label
    Friend WithEvents txtSetDescription As System.Windows.Forms.TextBox
    Friend WithEvents buDefault As System.Windows.Forms.Button
    Friend WithEvents grdSetHeader As System.Windows.Forms.DataGridView
End Class
End Namespace
