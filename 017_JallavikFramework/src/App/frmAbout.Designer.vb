Namespace Jallavik.Framework.App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buSito = New System.Windows.Forms.Button()
        Me.labInfo01 = New System.Windows.Forms.Label()
        Me.labInfo02 = New System.Windows.Forms.Label()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.tabP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.labVersione = New System.Windows.Forms.Label()
        Me.labNomeProdotto = New System.Windows.Forms.Label()
        Me.labNoteProdotto = New System.Windows.Forms.Label()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.fraCopyRight = New System.Windows.Forms.GroupBox()
        Me.tabP2 = New System.Windows.Forms.TableLayoutPanel()
        Me.labAssistenza = New System.Windows.Forms.Label()
        Me.grdSviluppatori = New Jallavik.Framework.UI.ucDataListView()
        Me.lnkEmail = New System.Windows.Forms.LinkLabel()
        Me.labCalvivan01 = New System.Windows.Forms.Label()
        Me.labCalvivan04 = New System.Windows.Forms.Label()
        Me.lnkSito = New System.Windows.Forms.LinkLabel()
        Me.labCalvivan05 = New System.Windows.Forms.Label()
        Me.labCalvivan06 = New System.Windows.Forms.Label()
        Me.labCalvivan03 = New System.Windows.Forms.Label()
        Me.labCalvivan02 = New System.Windows.Forms.Label()
        Me.labSviluppo = New System.Windows.Forms.Label()
        Me.P2bis = New System.Windows.Forms.TabPage()
        Me.fraActivation = New System.Windows.Forms.GroupBox()
        Me.grdActivation = New System.Windows.Forms.DataGridView()
        Me.colDato = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValore = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.tabP3 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtChangelog = New System.Windows.Forms.TextBox()
        Me.abChangelog = New System.Windows.Forms.Label()
        Me.P4 = New System.Windows.Forms.TabPage()
        Me.tabP4 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtEula = New System.Windows.Forms.TextBox()
        Me.labEula = New System.Windows.Forms.Label()
        Me.P4bis = New System.Windows.Forms.TabPage()
        Me.tabP4bis = New System.Windows.Forms.TableLayoutPanel()
        Me.txtDisclaimer = New System.Windows.Forms.TextBox()
        Me.labDisclaimer = New System.Windows.Forms.Label()
        Me.P5 = New System.Windows.Forms.TabPage()
        Me.tabP5 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtPrivacy = New System.Windows.Forms.TextBox()
        Me.labPrivacy = New System.Windows.Forms.Label()
        Me.tabCopyright = New System.Windows.Forms.TableLayoutPanel()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.tabP1.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P2.SuspendLayout()
        Me.fraCopyRight.SuspendLayout()
        Me.tabP2.SuspendLayout()
        CType(Me.grdSviluppatori, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P2bis.SuspendLayout()
        Me.fraActivation.SuspendLayout()
        CType(Me.grdActivation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        Me.tabP3.SuspendLayout()
        Me.P4.SuspendLayout()
        Me.tabP4.SuspendLayout()
        Me.P4bis.SuspendLayout()
        Me.tabP4bis.SuspendLayout()
        Me.P5.SuspendLayout()
        Me.tabP5.SuspendLayout()
        Me.tabCopyright.SuspendLayout()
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
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.Name = "labJunk"
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.BackColor = System.Drawing.Color.Transparent
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.buSito, 0, 1)
        Me.panConsole.Name = "panConsole"
        '
        'buOk
        '
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.Name = "buOk"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buSito
        '
        resources.ApplyResources(Me.buSito, "buSito")
        Me.buSito.Name = "buSito"
        Me.buSito.UseVisualStyleBackColor = True
        '
        'labInfo01
        '
        Me.labInfo01.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labInfo01, "labInfo01")
        Me.labInfo01.Name = "labInfo01"
        '
        'labInfo02
        '
        Me.labInfo02.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labInfo02, "labInfo02")
        Me.labInfo02.Name = "labInfo02"
        '
        'T1
        '
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P2bis)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Controls.Add(Me.P4)
        Me.T1.Controls.Add(Me.P4bis)
        Me.T1.Controls.Add(Me.P5)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.tabP1)
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.P1.UseVisualStyleBackColor = True
        '
        'tabP1
        '
        resources.ApplyResources(Me.tabP1, "tabP1")
        Me.tabP1.Controls.Add(Me.picLogo, 0, 0)
        Me.tabP1.Controls.Add(Me.labVersione, 0, 4)
        Me.tabP1.Controls.Add(Me.labNomeProdotto, 0, 1)
        Me.tabP1.Controls.Add(Me.labNoteProdotto, 0, 2)
        Me.tabP1.Name = "tabP1"
        '
        'picLogo
        '
        resources.ApplyResources(Me.picLogo, "picLogo")
        Me.picLogo.Name = "picLogo"
        Me.picLogo.TabStop = False
        '
        'labVersione
        '
        resources.ApplyResources(Me.labVersione, "labVersione")
        Me.labVersione.Name = "labVersione"
        '
        'labNomeProdotto
        '
        resources.ApplyResources(Me.labNomeProdotto, "labNomeProdotto")
        Me.labNomeProdotto.Name = "labNomeProdotto"
        '
        'labNoteProdotto
        '
        resources.ApplyResources(Me.labNoteProdotto, "labNoteProdotto")
        Me.labNoteProdotto.Name = "labNoteProdotto"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.fraCopyRight)
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.P2.UseVisualStyleBackColor = True
        '
        'fraCopyRight
        '
        Me.fraCopyRight.Controls.Add(Me.tabP2)
        resources.ApplyResources(Me.fraCopyRight, "fraCopyRight")
        Me.fraCopyRight.Name = "fraCopyRight"
        Me.fraCopyRight.TabStop = False
        '
        'tabP2
        '
        resources.ApplyResources(Me.tabP2, "tabP2")
        Me.tabP2.Controls.Add(Me.labAssistenza, 1, 4)
        Me.tabP2.Controls.Add(Me.grdSviluppatori, 0, 5)
        Me.tabP2.Controls.Add(Me.lnkEmail, 1, 3)
        Me.tabP2.Controls.Add(Me.labCalvivan01, 0, 0)
        Me.tabP2.Controls.Add(Me.labCalvivan04, 0, 3)
        Me.tabP2.Controls.Add(Me.lnkSito, 1, 2)
        Me.tabP2.Controls.Add(Me.labCalvivan05, 1, 0)
        Me.tabP2.Controls.Add(Me.labCalvivan06, 1, 1)
        Me.tabP2.Controls.Add(Me.labCalvivan03, 0, 2)
        Me.tabP2.Controls.Add(Me.labCalvivan02, 0, 1)
        Me.tabP2.Controls.Add(Me.labSviluppo, 0, 4)
        Me.tabP2.Name = "tabP2"
        '
        'labAssistenza
        '
        resources.ApplyResources(Me.labAssistenza, "labAssistenza")
        Me.labAssistenza.Name = "labAssistenza"
        '
        'grdSviluppatori
        '
        Me.grdSviluppatori.AllowWordWrap = False
        Me.grdSviluppatori.BindingSourceDataMember = Nothing
        Me.grdSviluppatori.BindingSourceDataSource = Nothing
        Me.grdSviluppatori.BindingSourceFilter = Nothing
        Me.grdSviluppatori.ColumnCheckVisible = False
        Me.grdSviluppatori.ColumnIconVisible = False
        Me.grdSviluppatori.ColumnRadioVisible = False
        Me.tabP2.SetColumnSpan(Me.grdSviluppatori, 2)
        Me.grdSviluppatori.DataSource = Nothing
        resources.ApplyResources(Me.grdSviluppatori, "grdSviluppatori")
        Me.grdSviluppatori.FullRowSelect = True
        Me.grdSviluppatori.GridLines = True
        Me.grdSviluppatori.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.grdSviluppatori.HideSelection = False
        Me.grdSviluppatori.MultiSelect = False
        Me.grdSviluppatori.Name = "grdSviluppatori"
        Me.grdSviluppatori.Overlay = Nothing
        Me.grdSviluppatori.OwnerDraw = True
        Me.grdSviluppatori.PrimaryKeyName = "GUID"
        Me.grdSviluppatori.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdSviluppatori.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdSviluppatori.ShowCommandMenuOnRightClick = True
        Me.grdSviluppatori.TableLayout = Nothing
        Me.grdSviluppatori.TintSortColumn = True
        Me.grdSviluppatori.UseCompatibleStateImageBehavior = False
        Me.grdSviluppatori.UseCustomSelectionColors = True
        Me.grdSviluppatori.UseFiltering = True
        Me.grdSviluppatori.View = System.Windows.Forms.View.Details
        '
        'lnkEmail
        '
        resources.ApplyResources(Me.lnkEmail, "lnkEmail")
        Me.lnkEmail.Name = "lnkEmail"
        Me.lnkEmail.TabStop = True
        '
        'labCalvivan01
        '
        resources.ApplyResources(Me.labCalvivan01, "labCalvivan01")
        Me.labCalvivan01.Name = "labCalvivan01"
        '
        'labCalvivan04
        '
        resources.ApplyResources(Me.labCalvivan04, "labCalvivan04")
        Me.labCalvivan04.Name = "labCalvivan04"
        '
        'lnkSito
        '
        resources.ApplyResources(Me.lnkSito, "lnkSito")
        Me.lnkSito.Name = "lnkSito"
        Me.lnkSito.TabStop = True
        '
        'labCalvivan05
        '
        resources.ApplyResources(Me.labCalvivan05, "labCalvivan05")
        Me.labCalvivan05.Name = "labCalvivan05"
        '
        'labCalvivan06
        '
        resources.ApplyResources(Me.labCalvivan06, "labCalvivan06")
        Me.labCalvivan06.Name = "labCalvivan06"
        '
        'labCalvivan03
        '
        resources.ApplyResources(Me.labCalvivan03, "labCalvivan03")
        Me.labCalvivan03.Name = "labCalvivan03"
        '
        'labCalvivan02
        '
        resources.ApplyResources(Me.labCalvivan02, "labCalvivan02")
        Me.labCalvivan02.Name = "labCalvivan02"
        '
        'labSviluppo
        '
        resources.ApplyResources(Me.labSviluppo, "labSviluppo")
        Me.labSviluppo.Name = "labSviluppo"
        '
        'P2bis
        '
        Me.P2bis.Controls.Add(Me.fraActivation)
        resources.ApplyResources(Me.P2bis, "P2bis")
        Me.P2bis.Name = "P2bis"
        Me.P2bis.UseVisualStyleBackColor = True
        '
        'fraActivation
        '
        Me.fraActivation.Controls.Add(Me.grdActivation)
        resources.ApplyResources(Me.fraActivation, "fraActivation")
        Me.fraActivation.Name = "fraActivation"
        Me.fraActivation.TabStop = False
        '
        'grdActivation
        '
        Me.grdActivation.AllowUserToAddRows = False
        Me.grdActivation.AllowUserToDeleteRows = False
        Me.grdActivation.AllowUserToResizeColumns = False
        Me.grdActivation.AllowUserToResizeRows = False
        Me.grdActivation.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.grdActivation.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdActivation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdActivation.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.grdActivation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdActivation.ColumnHeadersVisible = False
        Me.grdActivation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDato, Me.colValore})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdActivation.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.grdActivation, "grdActivation")
        Me.grdActivation.GridColor = System.Drawing.SystemColors.Control
        Me.grdActivation.MultiSelect = False
        Me.grdActivation.Name = "grdActivation"
        Me.grdActivation.ReadOnly = True
        Me.grdActivation.RowHeadersVisible = False
        Me.grdActivation.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdActivation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdActivation.ShowCellErrors = False
        Me.grdActivation.ShowEditingIcon = False
        Me.grdActivation.ShowRowErrors = False
        '
        'colDato
        '
        Me.colDato.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDato.FillWeight = 50.0!
        resources.ApplyResources(Me.colDato, "colDato")
        Me.colDato.Name = "colDato"
        Me.colDato.ReadOnly = True
        '
        'colValore
        '
        Me.colValore.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colValore.FillWeight = 50.0!
        resources.ApplyResources(Me.colValore, "colValore")
        Me.colValore.Name = "colValore"
        Me.colValore.ReadOnly = True
        '
        'P3
        '
        Me.P3.Controls.Add(Me.tabP3)
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.Name = "P3"
        Me.P3.UseVisualStyleBackColor = True
        '
        'tabP3
        '
        resources.ApplyResources(Me.tabP3, "tabP3")
        Me.tabP3.Controls.Add(Me.txtChangelog, 0, 1)
        Me.tabP3.Controls.Add(Me.abChangelog, 0, 0)
        Me.tabP3.Name = "tabP3"
        '
        'txtChangelog
        '
        resources.ApplyResources(Me.txtChangelog, "txtChangelog")
        Me.txtChangelog.Name = "txtChangelog"
        Me.txtChangelog.ReadOnly = True
        '
        'abChangelog
        '
        resources.ApplyResources(Me.abChangelog, "abChangelog")
        Me.abChangelog.Name = "abChangelog"
        '
        'P4
        '
        Me.P4.Controls.Add(Me.tabP4)
        resources.ApplyResources(Me.P4, "P4")
        Me.P4.Name = "P4"
        Me.P4.UseVisualStyleBackColor = True
        '
        'tabP4
        '
        resources.ApplyResources(Me.tabP4, "tabP4")
        Me.tabP4.Controls.Add(Me.txtEula, 0, 1)
        Me.tabP4.Controls.Add(Me.labEula, 0, 0)
        Me.tabP4.Name = "tabP4"
        '
        'txtEula
        '
        resources.ApplyResources(Me.txtEula, "txtEula")
        Me.txtEula.Name = "txtEula"
        Me.txtEula.ReadOnly = True
        '
        'labEula
        '
        resources.ApplyResources(Me.labEula, "labEula")
        Me.labEula.Name = "labEula"
        '
        'P4bis
        '
        Me.P4bis.Controls.Add(Me.tabP4bis)
        resources.ApplyResources(Me.P4bis, "P4bis")
        Me.P4bis.Name = "P4bis"
        Me.P4bis.UseVisualStyleBackColor = True
        '
        'tabP4bis
        '
        resources.ApplyResources(Me.tabP4bis, "tabP4bis")
        Me.tabP4bis.Controls.Add(Me.txtDisclaimer, 0, 1)
        Me.tabP4bis.Controls.Add(Me.labDisclaimer, 0, 0)
        Me.tabP4bis.Name = "tabP4bis"
        '
        'txtDisclaimer
        '
        resources.ApplyResources(Me.txtDisclaimer, "txtDisclaimer")
        Me.txtDisclaimer.Name = "txtDisclaimer"
        Me.txtDisclaimer.ReadOnly = True
        '
        'labDisclaimer
        '
        resources.ApplyResources(Me.labDisclaimer, "labDisclaimer")
        Me.labDisclaimer.Name = "labDisclaimer"
        '
        'P5
        '
        Me.P5.Controls.Add(Me.tabP5)
        resources.ApplyResources(Me.P5, "P5")
        Me.P5.Name = "P5"
        Me.P5.UseVisualStyleBackColor = True
        '
        'tabP5
        '
        resources.ApplyResources(Me.tabP5, "tabP5")
        Me.tabP5.Controls.Add(Me.txtPrivacy, 0, 1)
        Me.tabP5.Controls.Add(Me.labPrivacy, 0, 0)
        Me.tabP5.Name = "tabP5"
        '
        'txtPrivacy
        '
        resources.ApplyResources(Me.txtPrivacy, "txtPrivacy")
        Me.txtPrivacy.Name = "txtPrivacy"
        Me.txtPrivacy.ReadOnly = True
        '
        'labPrivacy
        '
        resources.ApplyResources(Me.labPrivacy, "labPrivacy")
        Me.labPrivacy.Name = "labPrivacy"
        '
        'tabCopyright
        '
        Me.tabCopyright.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tabCopyright, "tabCopyright")
        Me.tabCopyright.Controls.Add(Me.labInfo01, 0, 0)
        Me.tabCopyright.Controls.Add(Me.labInfo02, 0, 1)
        Me.tabCopyright.Name = "tabCopyright"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.FillWeight = 50.0!
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.FillWeight = 50.0!
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buOk
        Me.Controls.Add(Me.panTitolo)
        Me.Controls.Add(Me.T1)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.tabCopyright)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.tabP1.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P2.ResumeLayout(False)
        Me.fraCopyRight.ResumeLayout(False)
        Me.tabP2.ResumeLayout(False)
        Me.tabP2.PerformLayout()
        CType(Me.grdSviluppatori, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P2bis.ResumeLayout(False)
        Me.fraActivation.ResumeLayout(False)
        CType(Me.grdActivation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P3.ResumeLayout(False)
        Me.tabP3.ResumeLayout(False)
        Me.tabP3.PerformLayout()
        Me.P4.ResumeLayout(False)
        Me.tabP4.ResumeLayout(False)
        Me.tabP4.PerformLayout()
        Me.P4bis.ResumeLayout(False)
        Me.tabP4bis.ResumeLayout(False)
        Me.tabP4bis.PerformLayout()
        Me.P5.ResumeLayout(False)
        Me.tabP5.ResumeLayout(False)
        Me.tabP5.PerformLayout()
        Me.tabCopyright.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Friend WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents buSito As System.Windows.Forms.Button
    Friend WithEvents labInfo01 As System.Windows.Forms.Label
    Friend WithEvents labInfo02 As System.Windows.Forms.Label
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents labNomeProdotto As System.Windows.Forms.Label
    Friend WithEvents P4 As System.Windows.Forms.TabPage
    Friend WithEvents labVersione As System.Windows.Forms.Label
    Friend WithEvents labNoteProdotto As System.Windows.Forms.Label
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents abChangelog As System.Windows.Forms.Label
    Friend WithEvents txtChangelog As System.Windows.Forms.TextBox
    Friend WithEvents txtEula As System.Windows.Forms.TextBox
    Friend WithEvents labEula As System.Windows.Forms.Label
    Friend WithEvents fraCopyRight As System.Windows.Forms.GroupBox
    Friend WithEvents P5 As System.Windows.Forms.TabPage
    Friend WithEvents txtPrivacy As System.Windows.Forms.TextBox
    Friend WithEvents labPrivacy As System.Windows.Forms.Label
    Friend WithEvents labCalvivan01 As System.Windows.Forms.Label
    Friend WithEvents labCalvivan06 As System.Windows.Forms.Label
    Friend WithEvents labCalvivan05 As System.Windows.Forms.Label
    Friend WithEvents labCalvivan04 As System.Windows.Forms.Label
    Friend WithEvents labCalvivan03 As System.Windows.Forms.Label
    Friend WithEvents labCalvivan02 As System.Windows.Forms.Label
    Friend WithEvents lnkEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSito As System.Windows.Forms.LinkLabel
    Friend WithEvents P2bis As System.Windows.Forms.TabPage
    Friend WithEvents fraActivation As System.Windows.Forms.GroupBox
    Friend WithEvents grdActivation As System.Windows.Forms.DataGridView
    Friend WithEvents colDato As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValore As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSviluppatori As UI.ucDataListView
    Friend WithEvents P4bis As System.Windows.Forms.TabPage
    Friend WithEvents txtDisclaimer As System.Windows.Forms.TextBox
    Friend WithEvents labDisclaimer As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tabP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabCopyright As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabP2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labSviluppo As System.Windows.Forms.Label
    Friend WithEvents tabP3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabP4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabP4bis As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabP5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labAssistenza As System.Windows.Forms.Label
End Class
End Namespace
