Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Win32
Imports Jallavik.Framework.Core.Time
Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Log

Namespace Users
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.labdtUltimoAccesso = New System.Windows.Forms.Label()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.fraUtenti = New System.Windows.Forms.GroupBox()
        Me.panElencoUtenti = New System.Windows.Forms.TableLayoutPanel()
        Me.labJunk2 = New System.Windows.Forms.Label()
        Me.grdUtenti = New Jallavik.Framework.UI.List.ucDataListView()
        Me.panUtenti = New System.Windows.Forms.TableLayoutPanel()
        Me.cheAutologin = New System.Windows.Forms.CheckBox()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.fraUtenti.SuspendLayout()
        Me.panElencoUtenti.SuspendLayout()
        CType(Me.grdUtenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panUtenti.SuspendLayout()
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
        Me.picIco.Image = Global.Jallavik.Macchine.Core.Resources.Resources.Keys32
        Me.picIco.Name = "picIco"
        Me.hlpProv.SetShowHelp(Me.picIco, CType(resources.GetObject("picIco.ShowHelp"), Boolean))
        Me.picIco.TabStop = False
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
        Me.panConsole.Controls.Add(Me.labdtUltimoAccesso, 0, 2)
        Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
        Me.panConsole.Name = "panConsole"
        Me.hlpProv.SetShowHelp(Me.panConsole, CType(resources.GetObject("panConsole.ShowHelp"), Boolean))
        '
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, CType(resources.GetObject("buOk.ShowHelp"), Boolean))
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'labdtUltimoAccesso
        '
        resources.ApplyResources(Me.labdtUltimoAccesso, "labdtUltimoAccesso")
        Me.labdtUltimoAccesso.Name = "labdtUltimoAccesso"
        Me.hlpProv.SetShowHelp(Me.labdtUltimoAccesso, CType(resources.GetObject("labdtUltimoAccesso.ShowHelp"), Boolean))
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, CType(resources.GetObject("buHelp.ShowHelp"), Boolean))
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'fraUtenti
        '
        Me.fraUtenti.Controls.Add(Me.panElencoUtenti)
        resources.ApplyResources(Me.fraUtenti, "fraUtenti")
        Me.fraUtenti.Name = "fraUtenti"
        Me.hlpProv.SetShowHelp(Me.fraUtenti, CType(resources.GetObject("fraUtenti.ShowHelp"), Boolean))
        Me.fraUtenti.TabStop = False
        '
        'panElencoUtenti
        '
        resources.ApplyResources(Me.panElencoUtenti, "panElencoUtenti")
        Me.panElencoUtenti.Controls.Add(Me.labJunk2, 0, 0)
        Me.panElencoUtenti.Controls.Add(Me.grdUtenti, 0, 1)
        Me.panElencoUtenti.Name = "panElencoUtenti"
        Me.hlpProv.SetShowHelp(Me.panElencoUtenti, CType(resources.GetObject("panElencoUtenti.ShowHelp"), Boolean))
        '
        'labJunk2
        '
        resources.ApplyResources(Me.labJunk2, "labJunk2")
        Me.labJunk2.Name = "labJunk2"
        Me.hlpProv.SetShowHelp(Me.labJunk2, CType(resources.GetObject("labJunk2.ShowHelp"), Boolean))
        '
        'grdUtenti
        '
        Me.grdUtenti.DataSource = Nothing
        resources.ApplyResources(Me.grdUtenti, "grdUtenti")
        Me.grdUtenti.FullRowSelect = True
        Me.grdUtenti.GridLines = True
        Me.grdUtenti.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.grdUtenti.HideSelection = False
        Me.grdUtenti.MultiSelect = False
        Me.grdUtenti.Name = "grdUtenti"
        Me.grdUtenti.OwnerDraw = True
        Me.grdUtenti.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdUtenti.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdUtenti.ShowCommandMenuOnRightClick = True
        Me.grdUtenti.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdUtenti, CType(resources.GetObject("grdUtenti.ShowHelp"), Boolean))
        Me.grdUtenti.TintSortColumn = True
        Me.grdUtenti.UseCompatibleStateImageBehavior = False
        Me.grdUtenti.UseCustomSelectionColors = True
        Me.grdUtenti.UseFiltering = True
        Me.grdUtenti.View = System.Windows.Forms.View.Details
        '
        'panUtenti
        '
        resources.ApplyResources(Me.panUtenti, "panUtenti")
        Me.panUtenti.Controls.Add(Me.fraUtenti, 0, 0)
        Me.panUtenti.Controls.Add(Me.cheAutologin, 0, 1)
        Me.panUtenti.Name = "panUtenti"
        Me.hlpProv.SetShowHelp(Me.panUtenti, CType(resources.GetObject("panUtenti.ShowHelp"), Boolean))
        '
        'cheAutologin
        '
        resources.ApplyResources(Me.cheAutologin, "cheAutologin")
        Me.cheAutologin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cheAutologin.Name = "cheAutologin"
        Me.hlpProv.SetShowHelp(Me.cheAutologin, CType(resources.GetObject("cheAutologin.ShowHelp"), Boolean))
        Me.cheAutologin.UseVisualStyleBackColor = True
        '
        'frmLogin
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panUtenti)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MaximizeBox = False
        Me.Name = "frmLogin"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.fraUtenti.ResumeLayout(False)
        Me.panElencoUtenti.ResumeLayout(False)
        Me.panElencoUtenti.PerformLayout()
        CType(Me.grdUtenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panUtenti.ResumeLayout(False)
        Me.panUtenti.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Public WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents labdtUltimoAccesso As System.Windows.Forms.Label
    Friend WithEvents fraUtenti As System.Windows.Forms.GroupBox
    Friend WithEvents panUtenti As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grdUtenti As Jallavik.Framework.UI.List.ucDataListView
    Friend WithEvents cheAutologin As System.Windows.Forms.CheckBox
    Friend WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents panElencoUtenti As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labJunk2 As System.Windows.Forms.Label
End Class
End Namespace
