' Shows a small code line above a larger title line inside a tool strip item, using a
' single-column TableLayoutPanel that is handed to the base host. The constructor passes the panel
' to the base class and then builds the two labels in InitializeMoreComponent. Codice and Titolo
' read and write the label text directly, so they depend on that setup having run.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Bars
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace UI.Bars
Public Class ucCodiceTitoloToolStripItem
    Inherits ToolStripSpringableControlHost
    Private panMain As TableLayoutPanel
    Private labCodice As Label
    Private labTitolo As Label
    ''' <summary>
    ''' Used both as the item's DefaultSize and as the panel's initial size, so 200x47 is the
    ''' starting footprint of the whole item.
    ''' </summary>
    Private szDefaultSize As New Size(200, 47)
    ''' <summary>
    ''' Hidden from the designer and never serialized, so the text is set at runtime and not stored
    ''' in the designer file.
    ''' </summary>
    <Browsable(False), Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Codice As String
        Get
            Return labCodice.Text
        End Get
        Set(value As String)
            labCodice.Text = value
        End Set
    End Property

    <Browsable(False), Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Titolo As String
        Get
            Return labTitolo.Text
        End Get
        Set(value As String)
            labTitolo.Text = value
        End Set
    End Property
    Protected Overrides ReadOnly Property DefaultSize As System.Drawing.Size
        Get
            Return szDefaultSize
        End Get
    End Property

    Public Sub New()
        MyBase.New(New TableLayoutPanel())
        ' Control is the panel given to MyBase.New; the typed reference lets
        ' InitializeMoreComponent fill it.
        panMain = DirectCast(Control, TableLayoutPanel)
        InitializeMoreComponent()
    End Sub
    ''' <summary>
    '''  Inizializzo i controlli contenuti
    ''' </summary>
    Private Sub InitializeMoreComponent()
        Me.labCodice = New Label()
        Me.labTitolo = New Label()
        panMain.SuspendLayout()
        '
        ' panMain
        '
        panMain.BackColor = Color.Transparent
        panMain.ColumnCount = 1
        ' One column at 100% stretches both labels to the full panel width.
        panMain.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
        panMain.Controls.Add(labCodice, 0, 0)
        panMain.Controls.Add(Me.labTitolo, 0, 1)
        panMain.Dock = DockStyle.Fill
        panMain.Location = New Point(0, 0)
        panMain.Name = "panMain"
        panMain.RowCount = 2
        panMain.RowStyles.Add(New RowStyle())
        ' Row 0 autosizes to the code label and row 1 takes what remains: 47 total height minus 13
        ' for the code leaves 34 for the title.
        panMain.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        panMain.Size = DefaultSize
        panMain.TabIndex = 0
        '
        ' labCodice
        '
        labCodice.AutoSize = True
        labCodice.Dock = DockStyle.Fill
        labCodice.Font = New System.Drawing.Font("Verdana", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        labCodice.Location = New Point(3, 0)
        labCodice.Name = "labCodice"
        ' Width 194 is the 200 default width minus a default 3-pixel label margin on each side.
        labCodice.Size = New Size(194, 13)
        labCodice.TabIndex = 0
        ' In design mode a literal placeholder is shown; at runtime the text comes from
        ' BaseApp.GetString.
        labCodice.Text = If(BaseApp.DesignMode, "Codice", BaseApp.GetString("Codice"))
        labCodice.TextAlign = ContentAlignment.BottomLeft
        '
        ' labTitolo
        '
        labTitolo.AutoEllipsis = True
        labTitolo.AutoSize = True
        labTitolo.Dock = DockStyle.Fill
        labTitolo.Font = New System.Drawing.Font("Verdana", 14.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        labTitolo.Location = New Point(3, 13)
        ' Width 0 leaves the width free while height is capped at 34, so with AutoEllipsis a long
        ' title is cut with an ellipsis instead of growing the row.
        labTitolo.MaximumSize = New Size(0, 34)
        labTitolo.Name = "labTitolo"
        labTitolo.Size = New Size(194, 34)
        labTitolo.TabIndex = 1
        labTitolo.Text = If(BaseApp.DesignMode, "Titolo", BaseApp.GetString("Titolo"))
        labTitolo.TextAlign = ContentAlignment.MiddleLeft
        ' Set on the host item; both labels carry explicit fonts.
        Font = New System.Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ' Layout is suspended during setup and applied once here.
        panMain.ResumeLayout(False)
        panMain.PerformLayout()
    End Sub
End Class
End Namespace
