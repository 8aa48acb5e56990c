Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Util
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework

Namespace Properties
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), Global.Jallavik.Framework.App.CALVIVANWindowAttribute("DipendenteFormazione.pro", False)>
    <Global.Jallavik.Framework.App.CALVIVANWindowDescription("DipendenteFormazione.pro", "  Tutti;Anagrafica", "Formazione dipendente", 63)>
    Partial Class frmProDipendenteFormazione
        Inherits Jallavik.ADR.Forms.Properties.Helpers.frmProDipendenteFormazione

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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProDipendenteFormazione))
            Me.panMain = New System.Windows.Forms.TableLayoutPanel()
            Me.T1 = New System.Windows.Forms.TabControl()
            Me.P1 = New System.Windows.Forms.TabPage()
            Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
            Me.labDtInizio = New System.Windows.Forms.Label()
            Me.comDtInizio = New System.Windows.Forms.DateTimePicker()
            Me.labDtFine = New System.Windows.Forms.Label()
            Me.comDtFine = New System.Windows.Forms.DateTimePicker()
            Me.labDurata = New System.Windows.Forms.Label()
            Me.txtDurata = New System.Windows.Forms.TextBox()
            Me.labDurataOre = New System.Windows.Forms.Label()
            Me.labAggiornamento = New System.Windows.Forms.Label()
            Me.txtAggiornamento = New System.Windows.Forms.TextBox()
            Me.labContenuto = New System.Windows.Forms.Label()
            Me.txtContenuto = New System.Windows.Forms.TextBox()
            Me.P2 = New System.Windows.Forms.TabPage()
            Me.grdDipendenti = New Jallavik.ADR.Core.UI.Grid.ucGrdDipendenti()
            Me.labDipendente = New System.Windows.Forms.Label()
            Me.barStatus = New System.Windows.Forms.ToolStrip()
            CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.panMain.SuspendLayout()
            Me.T1.SuspendLayout()
            Me.P1.SuspendLayout()
            Me.panP1.SuspendLayout()
            Me.P2.SuspendLayout()
            CType(Me.grdDipendenti, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'panTitolo
            '
            Me.panTitolo.Size = New System.Drawing.Size(492, 48)
            '
            'panMain
            '
            Me.panMain.ColumnCount = 1
            Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
            Me.panMain.Controls.Add(Me.T1, 0, 0)
            Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panMain.Location = New System.Drawing.Point(0, 73)
            Me.panMain.Name = "panMain"
            Me.panMain.Padding = New System.Windows.Forms.Padding(3)
            Me.panMain.RowCount = 1
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
            Me.panMain.Size = New System.Drawing.Size(492, 378)
            Me.panMain.TabIndex = 7
            '
            'T1
            '
            Me.T1.Controls.Add(Me.P1)
            Me.T1.Controls.Add(Me.P2)
            Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.T1.Location = New System.Drawing.Point(6, 6)
            Me.T1.Name = "T1"
            Me.T1.SelectedIndex = 0
            Me.T1.Size = New System.Drawing.Size(480, 366)
            Me.T1.TabIndex = 0
            '
            'P1
            '
            Me.P1.Controls.Add(Me.panP1)
            Me.P1.Location = New System.Drawing.Point(4, 22)
            Me.P1.Name = "P1"
            Me.P1.Padding = New System.Windows.Forms.Padding(3)
            Me.P1.Size = New System.Drawing.Size(472, 340)
            Me.P1.TabIndex = 0
            Me.P1.Text = "Generale"
            Me.P1.UseVisualStyleBackColor = True
            '
            'panP1
            '
            Me.panP1.ColumnCount = 4
            Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
            Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
            Me.panP1.Controls.Add(Me.labDtInizio, 0, 0)
            Me.panP1.Controls.Add(Me.comDtInizio, 1, 0)
            Me.panP1.Controls.Add(Me.labDtFine, 2, 0)
            Me.panP1.Controls.Add(Me.comDtFine, 3, 0)
            Me.panP1.Controls.Add(Me.labDurata, 0, 1)
            Me.panP1.Controls.Add(Me.txtDurata, 1, 1)
            Me.panP1.Controls.Add(Me.labDurataOre, 2, 1)
            Me.panP1.Controls.Add(Me.labAggiornamento, 0, 2)
            Me.panP1.Controls.Add(Me.txtAggiornamento, 1, 2)
            Me.panP1.Controls.Add(Me.labContenuto, 0, 3)
            Me.panP1.Controls.Add(Me.txtContenuto, 1, 3)
            Me.panP1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panP1.Location = New System.Drawing.Point(3, 3)
            Me.panP1.Name = "panP1"
            Me.panP1.RowCount = 4
            Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
            Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
            Me.panP1.Size = New System.Drawing.Size(466, 334)
            Me.panP1.TabIndex = 0
            '
            'labDtInizio
            '
            Me.labDtInizio.AutoSize = True
            Me.labDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labDtInizio.Location = New System.Drawing.Point(3, 0)
            Me.labDtInizio.Name = "labDtInizio"
            Me.labDtInizio.Size = New System.Drawing.Size(84, 27)
            Me.labDtInizio.TabIndex = 0
            Me.labDtInizio.Text = "Data di inizio:"
            Me.labDtInizio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'comDtInizio
            '
            Me.comDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
            Me.comDtInizio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            Me.comDtInizio.Location = New System.Drawing.Point(93, 3)
            Me.comDtInizio.Name = "comDtInizio"
            Me.comDtInizio.Size = New System.Drawing.Size(146, 21)
            Me.comDtInizio.TabIndex = 1
            Me.comDtInizio.Tag = "dtInizio"
            '
            'labDtFine
            '
            Me.labDtFine.AutoSize = True
            Me.labDtFine.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labDtFine.Location = New System.Drawing.Point(245, 0)
            Me.labDtFine.Name = "labDtFine"
            Me.labDtFine.Size = New System.Drawing.Size(66, 27)
            Me.labDtFine.TabIndex = 2
            Me.labDtFine.Text = "Data di fine:"
            Me.labDtFine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'comDtFine
            '
            Me.comDtFine.Dock = System.Windows.Forms.DockStyle.Fill
            Me.comDtFine.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            Me.comDtFine.Location = New System.Drawing.Point(317, 3)
            Me.comDtFine.Name = "comDtFine"
            Me.comDtFine.Size = New System.Drawing.Size(146, 21)
            Me.comDtFine.TabIndex = 3
            Me.comDtFine.Tag = "dtFine"
            '
            'labDurata
            '
            Me.labDurata.AutoSize = True
            Me.labDurata.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labDurata.Location = New System.Drawing.Point(3, 27)
            Me.labDurata.Name = "labDurata"
            Me.labDurata.Size = New System.Drawing.Size(84, 27)
            Me.labDurata.TabIndex = 4
            Me.labDurata.Text = "Durata:"
            Me.labDurata.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'txtDurata
            '
            Me.txtDurata.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtDurata.Location = New System.Drawing.Point(93, 30)
            Me.txtDurata.MaxLength = 5
            Me.txtDurata.Name = "txtDurata"
            Me.txtDurata.Size = New System.Drawing.Size(146, 21)
            Me.txtDurata.TabIndex = 5
            Me.txtDurata.Tag = "Durata"
            '
            'labDurataOre
            '
            Me.labDurataOre.AutoSize = True
            Me.labDurataOre.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labDurataOre.Location = New System.Drawing.Point(245, 27)
            Me.labDurataOre.Name = "labDurataOre"
            Me.labDurataOre.Size = New System.Drawing.Size(66, 27)
            Me.labDurataOre.TabIndex = 6
            Me.labDurataOre.Text = "(ore)"
            Me.labDurataOre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'labAggiornamento
            '
            Me.labAggiornamento.AutoSize = True
            Me.labAggiornamento.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labAggiornamento.Location = New System.Drawing.Point(3, 54)
            Me.labAggiornamento.Name = "labAggiornamento"
            Me.labAggiornamento.Size = New System.Drawing.Size(84, 140)
            Me.labAggiornamento.TabIndex = 7
            Me.labAggiornamento.Text = "Aggiornamento:"
            Me.labAggiornamento.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'txtAggiornamento
            '
            Me.panP1.SetColumnSpan(Me.txtAggiornamento, 3)
            Me.txtAggiornamento.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtAggiornamento.Location = New System.Drawing.Point(93, 57)
            Me.txtAggiornamento.MaxLength = 255
            Me.txtAggiornamento.Multiline = True
            Me.txtAggiornamento.Name = "txtAggiornamento"
            Me.txtAggiornamento.Size = New System.Drawing.Size(370, 134)
            Me.txtAggiornamento.TabIndex = 8
            Me.txtAggiornamento.Tag = "Aggiornamento"
            '
            'labContenuto
            '
            Me.labContenuto.AutoSize = True
            Me.labContenuto.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labContenuto.Location = New System.Drawing.Point(3, 194)
            Me.labContenuto.Name = "labContenuto"
            Me.labContenuto.Size = New System.Drawing.Size(84, 140)
            Me.labContenuto.TabIndex = 1
            Me.labContenuto.Text = "Contenuto" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "formativo:"
            Me.labContenuto.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'txtContenuto
            '
            Me.panP1.SetColumnSpan(Me.txtContenuto, 3)
            Me.txtContenuto.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtContenuto.Location = New System.Drawing.Point(93, 197)
            Me.txtContenuto.MaxLength = 255
            Me.txtContenuto.Multiline = True
            Me.txtContenuto.Name = "txtContenuto"
            Me.txtContenuto.Size = New System.Drawing.Size(370, 134)
            Me.txtContenuto.TabIndex = 9
            Me.txtContenuto.Tag = "Contenuto"
            '
            'P2
            '
            Me.P2.Controls.Add(Me.grdDipendenti)
            Me.P2.Controls.Add(Me.labDipendente)
            Me.P2.Location = New System.Drawing.Point(4, 22)
            Me.P2.Name = "P2"
            Me.P2.Padding = New System.Windows.Forms.Padding(3)
            Me.P2.Size = New System.Drawing.Size(521, 349)
            Me.P2.TabIndex = 1
            Me.P2.Text = "Dipendente"
            Me.P2.UseVisualStyleBackColor = True
            '
            'grdDipendenti
            '
            Me.grdDipendenti.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.grdDipendenti.DataSource = Nothing
            Me.grdDipendenti.Dock = System.Windows.Forms.DockStyle.Fill
            Me.grdDipendenti.FullRowSelect = True
            Me.grdDipendenti.GridLines = True
            Me.grdDipendenti.HideSelection = False
            Me.grdDipendenti.Location = New System.Drawing.Point(3, 16)
            Me.grdDipendenti.MultiSelect = False
            Me.grdDipendenti.Name = "grdDipendenti"
            Me.grdDipendenti.OwnerDraw = True
            Me.grdDipendenti.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
            Me.grdDipendenti.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
            Me.grdDipendenti.ShowCommandMenuOnRightClick = True
            Me.grdDipendenti.Size = New System.Drawing.Size(515, 330)
            Me.grdDipendenti.TabIndex = 6
            Me.grdDipendenti.Tag = "GUIDP_Dipendente"
            Me.grdDipendenti.TintSortColumn = True
            Me.grdDipendenti.UseCompatibleStateImageBehavior = False
            Me.grdDipendenti.UseCustomSelectionColors = True
            Me.grdDipendenti.UseFiltering = True
            Me.grdDipendenti.View = System.Windows.Forms.View.Details
            '
            'labDipendente
            '
            Me.labDipendente.AutoSize = True
            Me.labDipendente.Dock = System.Windows.Forms.DockStyle.Top
            Me.labDipendente.Location = New System.Drawing.Point(3, 3)
            Me.labDipendente.Name = "labDipendente"
            Me.labDipendente.Size = New System.Drawing.Size(201, 13)
            Me.labDipendente.TabIndex = 5
            Me.labDipendente.Text = "Seleziona il dipendente di appartenenza:"
            '
            'barStatus
            '
            Me.barStatus.ImageScalingSize = New System.Drawing.Size(24, 24)
            Me.barStatus.Location = New System.Drawing.Point(0, 48)
            Me.barStatus.Name = "barStatus"
            Me.barStatus.Size = New System.Drawing.Size(492, 25)
            Me.barStatus.TabIndex = 9
            Me.barStatus.Text = "ToolStrip1"
            '
            'frmProDipendenteFormazione
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(634, 451)
            Me.Controls.Add(Me.panMain)
            Me.Controls.Add(Me.barStatus)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.MinimumSize = New System.Drawing.Size(640, 480)
            Me.Name = "frmProDipendenteFormazione"
            Me.hlpProv.SetShowHelp(Me, True)
            Me.Text = "frmProDipendenteFormazione"
            Me.Controls.SetChildIndex(Me.panTitolo, 0)
            Me.Controls.SetChildIndex(Me.barStatus, 0)
            Me.Controls.SetChildIndex(Me.panMain, 0)
            CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
            Me.panMain.ResumeLayout(False)
            Me.T1.ResumeLayout(False)
            Me.P1.ResumeLayout(False)
            Me.panP1.ResumeLayout(False)
            Me.panP1.PerformLayout()
            Me.P2.ResumeLayout(False)
            Me.P2.PerformLayout()
            CType(Me.grdDipendenti, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

        Friend WithEvents panMain As TableLayoutPanel
        Friend WithEvents T1 As TabControl
        Friend WithEvents P1 As TabPage
        Friend WithEvents P2 As TabPage
        Friend WithEvents panP1 As TableLayoutPanel
        Friend WithEvents labDtInizio As Label
        Friend WithEvents comDtInizio As DateTimePicker
        Friend WithEvents labDtFine As Label
        Friend WithEvents comDtFine As DateTimePicker
        Friend WithEvents labDurata As Label
        Friend WithEvents txtDurata As TextBox
        Friend WithEvents labDurataOre As Label
        Friend WithEvents labContenuto As Label
        Friend WithEvents labAggiornamento As Label
        Friend WithEvents txtAggiornamento As TextBox
        Friend WithEvents txtContenuto As TextBox
        Friend WithEvents labDipendente As Label
        Friend WithEvents grdDipendenti As Jallavik.ADR.Core.UI.Grid.ucGrdDipendenti
        Friend WithEvents barStatus As ToolStrip
    End Class

End Namespace
