<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImagePreviewAdv
    Inherits Jallavik.Framework.UI.frmImagePreview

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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImagePreviewAdv))
		Me.cheflReport = New System.Windows.Forms.CheckBox()
		Me.txtDidascalia = New System.Windows.Forms.TextBox()
		Me.labOriginalPicture = New System.Windows.Forms.LinkLabel()
		Me.labRTFPreview = New System.Windows.Forms.LinkLabel()
		Me.labPrintPreview = New System.Windows.Forms.LinkLabel()
		Me.panDidascalia = New System.Windows.Forms.TableLayoutPanel()
		Me.labDidascalia = New System.Windows.Forms.Label()
		Me.panTitolo.SuspendLayout()
		CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.panPreview.SuspendLayout()
		Me.panDidascalia.SuspendLayout()
		Me.SuspendLayout()
		'
		'labJunk
		'
		resources.ApplyResources(Me.labJunk, "labJunk")
		'
		'panPreview
		'
		resources.ApplyResources(Me.panPreview, "panPreview")
		'
		'cheflReport
		'
		resources.ApplyResources(Me.cheflReport, "cheflReport")
		Me.cheflReport.Name = "cheflReport"
		'
		'txtDidascalia
		'
		resources.ApplyResources(Me.txtDidascalia, "txtDidascalia")
		Me.txtDidascalia.Name = "txtDidascalia"
		'
		'labOriginalPicture
		'
		resources.ApplyResources(Me.labOriginalPicture, "labOriginalPicture")
		Me.labOriginalPicture.Name = "labOriginalPicture"
		Me.labOriginalPicture.TabStop = True
		'
		'labRTFPreview
		'
		resources.ApplyResources(Me.labRTFPreview, "labRTFPreview")
		Me.labRTFPreview.Name = "labRTFPreview"
		Me.labRTFPreview.TabStop = True
		'
		'labPrintPreview
		'
		resources.ApplyResources(Me.labPrintPreview, "labPrintPreview")
		Me.labPrintPreview.Name = "labPrintPreview"
		Me.labPrintPreview.TabStop = True
		'
		'panDidascalia
		'
		resources.ApplyResources(Me.panDidascalia, "panDidascalia")
		Me.panDidascalia.Controls.Add(Me.txtDidascalia, 1, 0)
		Me.panDidascalia.Controls.Add(Me.labDidascalia, 0, 0)
		Me.panDidascalia.Name = "panDidascalia"
		'
		'labDidascalia
		'
		resources.ApplyResources(Me.labDidascalia, "labDidascalia")
		Me.labDidascalia.Name = "labDidascalia"
		'
		'frmImagePreviewAdv
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.cheflReport)
		Me.Controls.Add(Me.panDidascalia)
		Me.Controls.Add(Me.labPrintPreview)
		Me.Controls.Add(Me.labRTFPreview)
		Me.Controls.Add(Me.labOriginalPicture)
		Me.Name = "frmImagePreviewAdv"
		Me.Title = "Premi ""OK"" per utilizzare questa immagine, oppure ""Annulla"""
		Me.Controls.SetChildIndex(Me.panTitolo, 0)
		Me.Controls.SetChildIndex(Me.panPreview, 0)
		Me.Controls.SetChildIndex(Me.labData, 0)
		Me.Controls.SetChildIndex(Me.labOriginalPicture, 0)
		Me.Controls.SetChildIndex(Me.labRTFPreview, 0)
		Me.Controls.SetChildIndex(Me.labPrintPreview, 0)
		Me.Controls.SetChildIndex(Me.panDidascalia, 0)
		Me.Controls.SetChildIndex(Me.cheflReport, 0)
		Me.panTitolo.ResumeLayout(False)
		CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
		Me.panPreview.ResumeLayout(False)
		Me.panPreview.PerformLayout()
		Me.panDidascalia.ResumeLayout(False)
		Me.panDidascalia.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents cheflReport As System.Windows.Forms.CheckBox
	Friend WithEvents txtDidascalia As System.Windows.Forms.TextBox
	Friend WithEvents labOriginalPicture As System.Windows.Forms.LinkLabel
	Friend WithEvents labRTFPreview As System.Windows.Forms.LinkLabel
	Friend WithEvents labPrintPreview As System.Windows.Forms.LinkLabel
	Friend WithEvents panDidascalia As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents labDidascalia As System.Windows.Forms.Label
End Class
