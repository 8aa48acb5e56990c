<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeleteProgress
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeleteProgress))
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.timStart = New System.Windows.Forms.Timer(Me.components)
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.proProgresso = New Jallavik.Framework.UI.ucCustomProgressBar()
        Me.grdProgresso = New Jallavik.Framework.UI.ucDataListView()
        Me.labMessage = New System.Windows.Forms.Label()
        Me.buCancel = New System.Windows.Forms.Button()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.grdProgresso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picIco
        '
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'timStart
        '
        '
        'panTitolo
        '
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        '
        'labJunk
        '
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.Name = "labJunk"
        '
        'proProgresso
        '
        resources.ApplyResources(Me.proProgresso, "proProgresso")
        Me.proProgresso.Name = "proProgresso"
        '
        'grdProgresso
        '
        resources.ApplyResources(Me.grdProgresso, "grdProgresso")
        Me.grdProgresso.AllowWordWrap = False
        Me.grdProgresso.BackColor = System.Drawing.SystemColors.Control
        Me.grdProgresso.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdProgresso.ColumnCheckVisible = False
        Me.grdProgresso.ColumnIconVisible = False
        Me.grdProgresso.ColumnRadioVisible = False
        Me.grdProgresso.DataSource = Nothing
        Me.grdProgresso.FullRowSelect = True
        Me.grdProgresso.GridLines = True
        Me.grdProgresso.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.grdProgresso.HideSelection = False
        Me.grdProgresso.HighlightBackgroundColor = System.Drawing.SystemColors.Control
        Me.grdProgresso.HighlightForegroundColor = System.Drawing.SystemColors.WindowText
        Me.grdProgresso.MultiSelect = False
        Me.grdProgresso.Name = "grdProgresso"
        Me.grdProgresso.Overlay = Nothing
        Me.grdProgresso.OverlayText.Text = resources.GetString("resource.Text")
        Me.grdProgresso.OwnerDraw = True
        Me.grdProgresso.PrimaryKeyName = "GUID"
        Me.grdProgresso.RowHeight = 20
        Me.grdProgresso.Scrollable = False
        Me.grdProgresso.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdProgresso.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdProgresso.ShowCommandMenuOnRightClick = True
        Me.grdProgresso.ShowGroups = False
        Me.grdProgresso.ShowItemToolTips = True
        Me.grdProgresso.TintSortColumn = True
        Me.grdProgresso.UseCompatibleStateImageBehavior = False
        Me.grdProgresso.UseCustomSelectionColors = True
        Me.grdProgresso.UseFiltering = True
        Me.grdProgresso.View = System.Windows.Forms.View.Details
        '
        'labMessage
        '
        resources.ApplyResources(Me.labMessage, "labMessage")
        Me.labMessage.Name = "labMessage"
        '
        'buCancel
        '
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'frmDeleteProgress
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panTitolo)
        Me.Controls.Add(Me.labMessage)
        Me.Controls.Add(Me.proProgresso)
        Me.Controls.Add(Me.grdProgresso)
        Me.Controls.Add(Me.buCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeleteProgress"
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.grdProgresso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents timStart As System.Windows.Forms.Timer
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents proProgresso As Jallavik.Framework.UI.ucCustomProgressBar
    Friend WithEvents grdProgresso As Jallavik.Framework.UI.ucDataListView
    Friend WithEvents labMessage As System.Windows.Forms.Label
    Protected WithEvents buCancel As System.Windows.Forms.Button
End Class
