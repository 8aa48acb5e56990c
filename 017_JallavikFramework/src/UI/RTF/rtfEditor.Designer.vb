Namespace Jallavik.Framework.UI.RTF
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rtfEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rtfEditor))
        Me.barFormat = New System.Windows.Forms.ToolStrip()
        Me.comFontName = New System.Windows.Forms.ToolStripComboBox()
        Me.comFontSize = New System.Windows.Forms.ToolStripComboBox()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.buBold = New System.Windows.Forms.ToolStripButton()
        Me.buItalic = New System.Windows.Forms.ToolStripButton()
        Me.buUnderline = New System.Windows.Forms.ToolStripButton()
        Me.sep002 = New System.Windows.Forms.ToolStripSeparator()
        Me.buLeft = New System.Windows.Forms.ToolStripButton()
        Me.buCentre = New System.Windows.Forms.ToolStripButton()
        Me.buRight = New System.Windows.Forms.ToolStripButton()
        Me.buJustify = New System.Windows.Forms.ToolStripButton()
        Me.sep003 = New System.Windows.Forms.ToolStripSeparator()
        Me.buBullet = New System.Windows.Forms.ToolStripButton()
        Me.buNumbers = New System.Windows.Forms.ToolStripSplitButton()
        Me.mnuNumeri123 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNumeriABCLower = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNumeriRomaUpper = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNumeriABCUpper = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNumeriRomaLower = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusep002 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNumeriXXX = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNumeriNo = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep004 = New System.Windows.Forms.ToolStripSeparator()
        Me.buFontDialog = New System.Windows.Forms.ToolStripButton()
        Me.buFontColor = New System.Windows.Forms.ToolStripButton()
        Me.sep005 = New System.Windows.Forms.ToolStripSeparator()
        Me.buAddPicture = New System.Windows.Forms.ToolStripButton()
        Me.buTextModels = New System.Windows.Forms.ToolStripButton()
        Me.buSpellChecker = New System.Windows.Forms.ToolStripButton()
        Me.buToolExternalEditor = New System.Windows.Forms.ToolStripButton()
        Me.sep006 = New System.Windows.Forms.ToolStripSeparator()
        Me.buTools = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuToolsInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep007 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClearFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsFixCR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSource = New System.Windows.Forms.ToolStripMenuItem()
        Me.diaFont = New System.Windows.Forms.FontDialog()
        Me.diaColor = New System.Windows.Forms.ColorDialog()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.mnuContesto = New System.Windows.Forms.ContextMenuStrip(components)
        Me.prnDoc = New System.Drawing.Printing.PrintDocument()
        Me.diaPrintPreview = New System.Windows.Forms.PrintPreviewDialog()
        Me.diaOpenRTF = New System.Windows.Forms.OpenFileDialog()
        Me.diaSaveRTF = New System.Windows.Forms.SaveFileDialog()
        Me.mnusep003 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuIndentLeftIncrease = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIndentLeftDecrease = New System.Windows.Forms.ToolStripMenuItem()
        Me.barFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'barFormat
        '
        Me.barFormat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.comFontName, Me.comFontSize, Me.sep001, Me.buBold, Me.buItalic, Me.buUnderline, Me.sep002, Me.buLeft, Me.buCentre, Me.buRight, Me.buJustify, Me.sep003, Me.buBullet, Me.buNumbers, Me.sep004, Me.buFontDialog, Me.buFontColor, Me.sep005, Me.buAddPicture, Me.buTextModels, Me.buSpellChecker, Me.buToolExternalEditor, Me.sep006, Me.buTools})
        resources.ApplyResources(Me.barFormat, "barFormat")
        Me.barFormat.Name = "barFormat"
        '
        'comFontName
        '
        Me.comFontName.DropDownWidth = 300
        resources.ApplyResources(Me.comFontName, "comFontName")
        Me.comFontName.Name = "comFontName"
        '
        'comFontSize
        '
        resources.ApplyResources(Me.comFontSize, "comFontSize")
        Me.comFontSize.Name = "comFontSize"
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        resources.ApplyResources(Me.sep001, "sep001")
        '
        'buBold
        '
        Me.buBold.CheckOnClick = True
        Me.buBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buBold, "buBold")
        Me.buBold.Name = "buBold"
        '
        'buItalic
        '
        Me.buItalic.CheckOnClick = True
        Me.buItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buItalic, "buItalic")
        Me.buItalic.Name = "buItalic"
        '
        'buUnderline
        '
        Me.buUnderline.CheckOnClick = True
        Me.buUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buUnderline, "buUnderline")
        Me.buUnderline.Name = "buUnderline"
        '
        'sep002
        '
        Me.sep002.Name = "sep002"
        resources.ApplyResources(Me.sep002, "sep002")
        '
        'buLeft
        '
        Me.buLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buLeft, "buLeft")
        Me.buLeft.Name = "buLeft"
        '
        'buCentre
        '
        Me.buCentre.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buCentre, "buCentre")
        Me.buCentre.Name = "buCentre"
        '
        'buRight
        '
        Me.buRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buRight, "buRight")
        Me.buRight.Name = "buRight"
        '
        'buJustify
        '
        Me.buJustify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buJustify, "buJustify")
        Me.buJustify.Name = "buJustify"
        '
        'sep003
        '
        Me.sep003.Name = "sep003"
        resources.ApplyResources(Me.sep003, "sep003")
        '
        'buBullet
        '
        Me.buBullet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buBullet, "buBullet")
        Me.buBullet.Name = "buBullet"
        '
        'buNumbers
        '
        Me.buNumbers.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buNumbers.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNumeri123, Me.mnuNumeriABCLower, Me.mnuNumeriRomaUpper, Me.mnusep001, Me.mnuNumeriABCUpper, Me.mnuNumeriRomaLower, Me.mnusep002, Me.mnuNumeriXXX, Me.mnuNumeriNo, Me.mnusep003, Me.mnuIndentLeftIncrease, Me.mnuIndentLeftDecrease})
        resources.ApplyResources(Me.buNumbers, "buNumbers")
        Me.buNumbers.Name = "buNumbers"
        '
        'mnuNumeri123
        '
        Me.mnuNumeri123.Name = "mnuNumeri123"
        resources.ApplyResources(Me.mnuNumeri123, "mnuNumeri123")
        '
        'mnuNumeriABCLower
        '
        Me.mnuNumeriABCLower.Name = "mnuNumeriABCLower"
        resources.ApplyResources(Me.mnuNumeriABCLower, "mnuNumeriABCLower")
        '
        'mnuNumeriRomaUpper
        '
        Me.mnuNumeriRomaUpper.Name = "mnuNumeriRomaUpper"
        resources.ApplyResources(Me.mnuNumeriRomaUpper, "mnuNumeriRomaUpper")
        '
        'mnusep001
        '
        Me.mnusep001.Name = "mnusep001"
        resources.ApplyResources(Me.mnusep001, "mnusep001")
        '
        'mnuNumeriABCUpper
        '
        Me.mnuNumeriABCUpper.Name = "mnuNumeriABCUpper"
        resources.ApplyResources(Me.mnuNumeriABCUpper, "mnuNumeriABCUpper")
        '
        'mnuNumeriRomaLower
        '
        Me.mnuNumeriRomaLower.Name = "mnuNumeriRomaLower"
        resources.ApplyResources(Me.mnuNumeriRomaLower, "mnuNumeriRomaLower")
        '
        'mnusep002
        '
        Me.mnusep002.Name = "mnusep002"
        resources.ApplyResources(Me.mnusep002, "mnusep002")
        '
        'mnuNumeriXXX
        '
        Me.mnuNumeriXXX.Name = "mnuNumeriXXX"
        resources.ApplyResources(Me.mnuNumeriXXX, "mnuNumeriXXX")
        '
        'mnuNumeriNo
        '
        Me.mnuNumeriNo.Name = "mnuNumeriNo"
        resources.ApplyResources(Me.mnuNumeriNo, "mnuNumeriNo")
        '
        'sep004
        '
        Me.sep004.Name = "sep004"
        resources.ApplyResources(Me.sep004, "sep004")
        '
        'buFontDialog
        '
        Me.buFontDialog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buFontDialog, "buFontDialog")
        Me.buFontDialog.Name = "buFontDialog"
        '
        'buFontColor
        '
        Me.buFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buFontColor, "buFontColor")
        Me.buFontColor.Name = "buFontColor"
        '
        'sep005
        '
        Me.sep005.Name = "sep005"
        resources.ApplyResources(Me.sep005, "sep005")
        '
        'buAddPicture
        '
        Me.buAddPicture.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buAddPicture, "buAddPicture")
        Me.buAddPicture.Name = "buAddPicture"
        '
        'buTextModels
        '
        Me.buTextModels.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buTextModels, "buTextModels")
        Me.buTextModels.Name = "buTextModels"
        '
        'buSpellChecker
        '
        Me.buSpellChecker.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buSpellChecker, "buSpellChecker")
        Me.buSpellChecker.Name = "buSpellChecker"
        '
        'buToolExternalEditor
        '
        Me.buToolExternalEditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.buToolExternalEditor, "buToolExternalEditor")
        Me.buToolExternalEditor.Name = "buToolExternalEditor"
        '
        'sep006
        '
        Me.sep006.Name = "sep006"
        resources.ApplyResources(Me.sep006, "sep006")
        '
        'buTools
        '
        Me.buTools.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsInsert, Me.mnuToolsSave, Me.mnuToolsPrintPreview, Me.sep007, Me.mnuClearFormat, Me.mnuToolsFixCR, Me.mnuToolsSource})
        resources.ApplyResources(Me.buTools, "buTools")
        Me.buTools.Name = "buTools"
        '
        'mnuToolsInsert
        '
        resources.ApplyResources(Me.mnuToolsInsert, "mnuToolsInsert")
        Me.mnuToolsInsert.Name = "mnuToolsInsert"
        '
        'mnuToolsSave
        '
        resources.ApplyResources(Me.mnuToolsSave, "mnuToolsSave")
        Me.mnuToolsSave.Name = "mnuToolsSave"
        '
        'mnuToolsPrintPreview
        '
        resources.ApplyResources(Me.mnuToolsPrintPreview, "mnuToolsPrintPreview")
        Me.mnuToolsPrintPreview.Name = "mnuToolsPrintPreview"
        '
        'sep007
        '
        Me.sep007.Name = "sep007"
        resources.ApplyResources(Me.sep007, "sep007")
        '
        'mnuClearFormat
        '
        resources.ApplyResources(Me.mnuClearFormat, "mnuClearFormat")
        Me.mnuClearFormat.Name = "mnuClearFormat"
        '
        'mnuToolsFixCR
        '
        resources.ApplyResources(Me.mnuToolsFixCR, "mnuToolsFixCR")
        Me.mnuToolsFixCR.Name = "mnuToolsFixCR"
        '
        'mnuToolsSource
        '
        resources.ApplyResources(Me.mnuToolsSource, "mnuToolsSource")
        Me.mnuToolsSource.Name = "mnuToolsSource"
        '
        'diaFont
        '
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Name = "panMain"
        '
        'diaOpen
        '
        '
        'mnuContesto
        '
        Me.mnuContesto.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.mnuContesto, "mnuContesto")
        '
        'prnDoc
        '
        '
        'diaPrintPreview
        '
        resources.ApplyResources(Me.diaPrintPreview, "diaPrintPreview")
        Me.diaPrintPreview.Name = "diaPrintPreview"
        '
        'diaOpenRTF
        '
        '
        'diaSaveRTF
        '
        '
        'mnusep003
        '
        Me.mnusep003.Name = "mnusep003"
        resources.ApplyResources(Me.mnusep003, "mnusep003")
        '
        'mnuIndentLeftIncrease
        '
        Me.mnuIndentLeftIncrease.Name = "mnuIndentLeftIncrease"
        resources.ApplyResources(Me.mnuIndentLeftIncrease, "mnuIndentLeftIncrease")
        '
        'mnuIndentLeftDecrease
        '
        Me.mnuIndentLeftDecrease.Name = "mnuIndentLeftDecrease"
        resources.ApplyResources(Me.mnuIndentLeftDecrease, "mnuIndentLeftDecrease")
        '
        'rtfEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.mnuContesto
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barFormat)
        Me.Name = "rtfEditor"
        Me.barFormat.ResumeLayout(False)
        Me.barFormat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents mnuNumeri123 As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuNumeriABCLower As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuNumeriRomaUpper As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnusep001 As System.Windows.Forms.ToolStripSeparator
    Protected WithEvents mnuNumeriXXX As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuNumeriABCUpper As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuNumeriRomaLower As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnusep002 As System.Windows.Forms.ToolStripSeparator
    Protected WithEvents mnuNumeriNo As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents diaFont As System.Windows.Forms.FontDialog
    Protected WithEvents diaColor As System.Windows.Forms.ColorDialog
    Protected WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Protected WithEvents mnuContesto As System.Windows.Forms.ContextMenuStrip
    Public WithEvents panMain As System.Windows.Forms.Panel
    Protected Friend WithEvents barFormat As System.Windows.Forms.ToolStrip
    Protected Friend WithEvents comFontSize As System.Windows.Forms.ToolStripComboBox
    Protected Friend WithEvents sep001 As System.Windows.Forms.ToolStripSeparator
    Protected Friend WithEvents buBold As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents buItalic As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents buUnderline As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents sep002 As System.Windows.Forms.ToolStripSeparator
    Protected Friend WithEvents buLeft As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents buCentre As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents buRight As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents buJustify As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents sep003 As System.Windows.Forms.ToolStripSeparator
    Protected Friend WithEvents buBullet As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents buNumbers As System.Windows.Forms.ToolStripSplitButton
    Protected Friend WithEvents sep004 As System.Windows.Forms.ToolStripSeparator
    Protected Friend WithEvents buFontDialog As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents buFontColor As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents sep005 As System.Windows.Forms.ToolStripSeparator
    Protected Friend WithEvents buAddPicture As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents buSpellChecker As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents comFontName As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents prnDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents diaPrintPreview As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents sep006 As System.Windows.Forms.ToolStripSeparator
    Protected WithEvents buTools As System.Windows.Forms.ToolStripDropDownButton
    Protected WithEvents mnuToolsInsert As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuToolsSave As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuToolsPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents diaOpenRTF As System.Windows.Forms.OpenFileDialog
    Protected WithEvents diaSaveRTF As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuToolsSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsFixCR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buTextModels As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep007 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClearFormat As System.Windows.Forms.ToolStripMenuItem
    Protected Friend WithEvents buToolExternalEditor As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnusep003 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuIndentLeftIncrease As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIndentLeftDecrease As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
