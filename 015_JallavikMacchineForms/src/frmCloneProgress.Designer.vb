<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCloneProgress
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCloneProgress))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.labMessage = New System.Windows.Forms.Label()
        Me.proProgresso = New Jallavik.Framework.UI.ucCustomProgressBar()
        Me.timStart = New System.Windows.Forms.Timer(Me.components)
        Me.grdProgresso = New Jallavik.Framework.UI.ucDataListView()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdProgresso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.AccessibleDescription = Nothing
        Me.panTitolo.AccessibleName = Nothing
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.BackgroundImage = Nothing
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        Me.panTitolo.Font = Nothing
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        '
        'labJunk
        '
        Me.labJunk.AccessibleDescription = Nothing
        Me.labJunk.AccessibleName = Nothing
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.Name = "labJunk"
        '
        'picIco
        '
        Me.picIco.AccessibleDescription = Nothing
        Me.picIco.AccessibleName = Nothing
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.Font = Nothing
        Me.picIco.ImageLocation = Nothing
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'buCancel
        '
        Me.buCancel.AccessibleDescription = Nothing
        Me.buCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.BackgroundImage = Nothing
        Me.buCancel.Font = Nothing
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'labMessage
        '
        Me.labMessage.AccessibleDescription = Nothing
        Me.labMessage.AccessibleName = Nothing
        resources.ApplyResources(Me.labMessage, "labMessage")
        Me.labMessage.Font = Nothing
        Me.labMessage.Name = "labMessage"
        '
        'proProgresso
        '
        Me.proProgresso.AccessibleDescription = Nothing
        Me.proProgresso.AccessibleName = Nothing
        resources.ApplyResources(Me.proProgresso, "proProgresso")
        Me.proProgresso.BackgroundImage = Nothing
        Me.proProgresso.Font = Nothing
        Me.proProgresso.Name = "proProgresso"
        '
        'timStart
        '
        '
        'grdProgresso
        '
        Me.grdProgresso.AccessibleDescription = Nothing
        Me.grdProgresso.AccessibleName = Nothing
        resources.ApplyResources(Me.grdProgresso, "grdProgresso")
        Me.grdProgresso.BackColor = System.Drawing.SystemColors.Control
        Me.grdProgresso.BackgroundImage = Nothing
        Me.grdProgresso.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdProgresso.ColumnCheckVisible = False
        Me.grdProgresso.ColumnIconVisible = False
        Me.grdProgresso.ColumnRadioVisible = False
        Me.grdProgresso.DataSource = Nothing
        Me.grdProgresso.BindingSourceFilter = Nothing
        Me.grdProgresso.Font = Nothing
        Me.grdProgresso.FullRowSelect = True
        Me.grdProgresso.GridLines = True
        Me.grdProgresso.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.grdProgresso.HideSelection = False
        Me.grdProgresso.HighlightBackgroundColor = System.Drawing.SystemColors.Control
        Me.grdProgresso.HighlightForegroundColor = System.Drawing.SystemColors.WindowText
        Me.grdProgresso.MultiSelect = False
        Me.grdProgresso.Name = "grdProgresso"
        Me.grdProgresso.PrimaryKeyName = "GUID"
        Me.grdProgresso.RowHeight = 20
        Me.grdProgresso.Scrollable = False
        Me.grdProgresso.ShowGroups = False
        Me.grdProgresso.ShowItemToolTips = True
        Me.grdProgresso.TableLayout = ""
        Me.grdProgresso.UseCompatibleStateImageBehavior = False
        Me.grdProgresso.View = System.Windows.Forms.View.Details
        '
        'frmCloneProgress
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.panTitolo)
        Me.Controls.Add(Me.labMessage)
        Me.Controls.Add(Me.proProgresso)
        Me.Controls.Add(Me.grdProgresso)
        Me.Controls.Add(Me.buCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCloneProgress"
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdProgresso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents labMessage As System.Windows.Forms.Label
    Friend WithEvents proProgresso As Jallavik.Framework.UI.ucCustomProgressBar
    Friend WithEvents grdProgresso As Jallavik.Framework.UI.ucDataListView
    Friend WithEvents timStart As System.Windows.Forms.Timer
End Class
