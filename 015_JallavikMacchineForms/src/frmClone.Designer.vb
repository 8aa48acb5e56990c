<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClone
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClone))
        Me.panTitolo = New System.Windows.Forms.Panel
        Me.labJunk = New System.Windows.Forms.Label
        Me.picIco = New System.Windows.Forms.PictureBox
        Me.buOk = New System.Windows.Forms.Button
        Me.buCancel = New System.Windows.Forms.Button
        Me.panCopie = New System.Windows.Forms.TableLayoutPanel
        Me.labCopie = New System.Windows.Forms.Label
        Me.txtCopie = New System.Windows.Forms.TextBox
        Me.cheSubClona = New System.Windows.Forms.CheckBox
        Me.cheRevision = New System.Windows.Forms.CheckBox
        Me.cheRename = New System.Windows.Forms.CheckBox
        Me.txtNewName = New System.Windows.Forms.TextBox
        Me.cheRedate = New System.Windows.Forms.CheckBox
        Me.comNewDate = New System.Windows.Forms.DateTimePicker
        Me.cheSubClonaBLOB = New System.Windows.Forms.CheckBox
        Me.cheSimulation = New System.Windows.Forms.CheckBox
        Me.grdDestino = New Jallavik.Framework.UI.ucDataListView
        Me.fraDestino = New System.Windows.Forms.GroupBox
        Me.fraOpzioni = New System.Windows.Forms.GroupBox
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCopie.SuspendLayout()
        CType(Me.grdDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDestino.SuspendLayout()
        Me.fraOpzioni.SuspendLayout()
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
        'panCopie
        '
        resources.ApplyResources(Me.panCopie, "panCopie")
        Me.panCopie.Controls.Add(Me.labCopie, 0, 0)
        Me.panCopie.Controls.Add(Me.txtCopie, 1, 0)
        Me.panCopie.Controls.Add(Me.cheSubClona, 2, 2)
        Me.panCopie.Controls.Add(Me.cheRevision, 2, 1)
        Me.panCopie.Controls.Add(Me.cheRename, 2, 0)
        Me.panCopie.Controls.Add(Me.txtNewName, 3, 0)
        Me.panCopie.Controls.Add(Me.cheRedate, 2, 4)
        Me.panCopie.Controls.Add(Me.comNewDate, 4, 4)
        Me.panCopie.Controls.Add(Me.cheSubClonaBLOB, 2, 3)
        Me.panCopie.Name = "panCopie"
        '
        'labCopie
        '
        resources.ApplyResources(Me.labCopie, "labCopie")
        Me.labCopie.Name = "labCopie"
        '
        'txtCopie
        '
        resources.ApplyResources(Me.txtCopie, "txtCopie")
        Me.txtCopie.Name = "txtCopie"
        '
        'cheSubClona
        '
        resources.ApplyResources(Me.cheSubClona, "cheSubClona")
        Me.cheSubClona.Checked = True
        Me.cheSubClona.CheckState = System.Windows.Forms.CheckState.Checked
        Me.panCopie.SetColumnSpan(Me.cheSubClona, 3)
        Me.cheSubClona.Name = "cheSubClona"
        Me.cheSubClona.UseVisualStyleBackColor = True
        '
        'cheRevision
        '
        resources.ApplyResources(Me.cheRevision, "cheRevision")
        Me.panCopie.SetColumnSpan(Me.cheRevision, 3)
        Me.cheRevision.Name = "cheRevision"
        Me.cheRevision.UseVisualStyleBackColor = True
        '
        'cheRename
        '
        resources.ApplyResources(Me.cheRename, "cheRename")
        Me.cheRename.Name = "cheRename"
        Me.cheRename.UseVisualStyleBackColor = True
        '
        'txtNewName
        '
        Me.panCopie.SetColumnSpan(Me.txtNewName, 2)
        resources.ApplyResources(Me.txtNewName, "txtNewName")
        Me.txtNewName.Name = "txtNewName"
        Me.txtNewName.ReadOnly = True
        '
        'cheRedate
        '
        resources.ApplyResources(Me.cheRedate, "cheRedate")
        Me.panCopie.SetColumnSpan(Me.cheRedate, 2)
        Me.cheRedate.Name = "cheRedate"
        Me.cheRedate.UseVisualStyleBackColor = True
        '
        'comNewDate
        '
        resources.ApplyResources(Me.comNewDate, "comNewDate")
        Me.comNewDate.Name = "comNewDate"
        '
        'cheSubClonaBLOB
        '
        resources.ApplyResources(Me.cheSubClonaBLOB, "cheSubClonaBLOB")
        Me.panCopie.SetColumnSpan(Me.cheSubClonaBLOB, 3)
        Me.cheSubClonaBLOB.Name = "cheSubClonaBLOB"
        Me.cheSubClonaBLOB.UseVisualStyleBackColor = True
        '
        'cheSimulation
        '
        resources.ApplyResources(Me.cheSimulation, "cheSimulation")
        Me.cheSimulation.Name = "cheSimulation"
        Me.cheSimulation.UseVisualStyleBackColor = True
        '
        'grdDestino
        '
        Me.grdDestino.AllowWordWrap = False
        Me.grdDestino.BindingSourceFilter = Nothing
        Me.grdDestino.ColumnCheckVisible = False
        Me.grdDestino.ColumnIconVisible = False
        Me.grdDestino.ColumnRadioVisible = False
        Me.grdDestino.DataSource = Nothing
        resources.ApplyResources(Me.grdDestino, "grdDestino")
        Me.grdDestino.FullRowSelect = True
        Me.grdDestino.GridLines = True
        Me.grdDestino.HideSelection = False
        Me.grdDestino.MultiSelect = False
        Me.grdDestino.Name = "grdDestino"
        Me.grdDestino.Overlay = Nothing
        Me.grdDestino.OwnerDraw = True
        Me.grdDestino.PrimaryKeyName = "GUID"
        Me.grdDestino.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdDestino.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdDestino.ShowCommandMenuOnRightClick = True
        Me.grdDestino.ShowGroups = False
        Me.grdDestino.TableLayout = ""
        Me.grdDestino.TintSortColumn = True
        Me.grdDestino.UseCompatibleStateImageBehavior = False
        Me.grdDestino.UseCustomSelectionColors = True
        Me.grdDestino.UseFiltering = True
        Me.grdDestino.View = System.Windows.Forms.View.Details
        '
        'fraDestino
        '
        resources.ApplyResources(Me.fraDestino, "fraDestino")
        Me.fraDestino.Controls.Add(Me.grdDestino)
        Me.fraDestino.Name = "fraDestino"
        Me.fraDestino.TabStop = False
        '
        'fraOpzioni
        '
        resources.ApplyResources(Me.fraOpzioni, "fraOpzioni")
        Me.fraOpzioni.Controls.Add(Me.panCopie)
        Me.fraOpzioni.Name = "fraOpzioni"
        Me.fraOpzioni.TabStop = False
        '
        'frmClone
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.fraOpzioni)
        Me.Controls.Add(Me.fraDestino)
        Me.Controls.Add(Me.cheSimulation)
        Me.Controls.Add(Me.panTitolo)
        Me.Controls.Add(Me.buOk)
        Me.Controls.Add(Me.buCancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClone"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCopie.ResumeLayout(False)
        Me.panCopie.PerformLayout()
        CType(Me.grdDestino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDestino.ResumeLayout(False)
        Me.fraOpzioni.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents grdDestino As Jallavik.Framework.UI.ucDataListView
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents panCopie As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCopie As System.Windows.Forms.Label
    Friend WithEvents txtCopie As System.Windows.Forms.TextBox
    Friend WithEvents cheSubClona As System.Windows.Forms.CheckBox
    Friend WithEvents cheRevision As System.Windows.Forms.CheckBox
    Friend WithEvents cheSimulation As System.Windows.Forms.CheckBox
    Friend WithEvents cheRename As System.Windows.Forms.CheckBox
    Friend WithEvents txtNewName As System.Windows.Forms.TextBox
    Friend WithEvents cheRedate As System.Windows.Forms.CheckBox
    Friend WithEvents comNewDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents fraDestino As System.Windows.Forms.GroupBox
    Friend WithEvents fraOpzioni As System.Windows.Forms.GroupBox
    Friend WithEvents cheSubClonaBLOB As System.Windows.Forms.CheckBox
End Class
