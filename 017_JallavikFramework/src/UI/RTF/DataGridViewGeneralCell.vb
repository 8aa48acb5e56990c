' Shows one field of a two-row layout in a DataGridView: even rows are title rows and the odd row
' after each holds the field's value, which can be rich text, an image or custom-drawn content.
' Tipo, Stato and Formato set the cell's behavior: Tipo and Stato together decide ReadOnly, and
' Formato "RTF" creates a hidden ExtendedRichTextBox that is then used for measuring, painting and
' emptiness checks. When the owning grid is an rtfDataGridView, the cell reads its state icons and
' tooltips from that grid. It then forwards keyboard, double-click and mouse events back to the
' grid as expand, edit and state-change requests. Paint picks one of four renderers in a fixed
' order, and SuggestedHeight sizes the row in the same order.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.UI.RTF
Public Class DataGridViewGeneralCell
    Inherits DataGridViewCell

    ''' <summary>
    ''' Hidden rich text box, created only by the Formato setter. Paint, SuggestedHeight and IsNull
    ''' choose their RTF path by whether this box exists, not by the current Formato value.
    ''' </summary>
    Private rtfTextBox As ExtendedRichTextBox = Nothing
    ''' <summary>
    ''' Tooltip texts for the state icons. They are loaded in OnDataGridViewChanged and never left
    ''' Nothing there. RW/RO refer to the start of Stato and R/X to its end.
    ''' </summary>
    Private sToolTipTextStatoRWZ As String = String.Empty
    Private sToolTipTextStatoROZ As String = String.Empty
    Private sToolTipTextStatoZZR As String = String.Empty
    Private sToolTipTextStatoZZX As String = String.Empty
    ''' <summary>
    ''' State icons loaded from the grid in OnDataGridViewChanged. Any of them can be Nothing, in
    ''' which case its slot has no width in the drawing and hit-testing math.
    ''' </summary>
    Private imaStatoRWZ As Image = Nothing
    Private imaStatoROZ As Image = Nothing
    Private imaStatoZZR As Image = Nothing
    Private imaStatoZZX As Image = Nothing
    Private Const NULLTEXT_DEFAULT As String = "Fai doppio click qui per modificare il campo..."
    Public Const TIPO_EDI As String = "EDI"
    Public Const FORMATO_RTF As String = "RTF"
    Public Property GUID As Guid
    Private sTipo As String = String.Empty
    ''' <summary>
    ''' Tipo and Stato share one rule for ReadOnly: an empty Tipo forces read-only; otherwise a
    ''' non-empty Stato makes the cell read-only only when it starts with "RO"; an empty Stato
    ''' leaves ReadOnly as it was. Because both setters apply the same rule, the final value is the
    ''' same whichever is set last, e.g. Tipo "EDI" with Stato "RWR" is editable and with "ROX" is
    ''' read-only.
    ''' </summary>
    Public Property Tipo As String
        Get
            Return sTipo
        End Get
        Set(ByVal value As String)
            sTipo = value
            If String.IsNullOrEmpty(sTipo) Then
                Me.ReadOnly = True
            Else
                If Not String.IsNullOrEmpty(Stato) Then
                    Me.ReadOnly = Stato.StartsWith("RO")
                End If
            End If
        End Set
    End Property
    Private sFormato As String = String.Empty
    Public Property Formato As String
        Get
            Return sFormato
        End Get
        Set(ByVal value As String)
            sFormato = value
            ' The box is built once, on the first assignment of "RTF". Later changes of Formato do
            ' not remove it.
            If sFormato = FORMATO_RTF AndAlso rtfTextBox Is Nothing Then
                rtfTextBox = New ExtendedRichTextBox
                rtfTextBox.Font = New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                rtfTextBox.SelectionFont = rtfTextBox.Font
                ' RTF \fs is in half-points, so \fs16 matches the 8-point Tahoma set just above
                ' and replaces the control's \fs17 default.
                rtfTextBox.Rtf = Replace(rtfTextBox.Rtf, "\fs17", "\fs16")
            End If
        End Set
    End Property
    Private sStato As String = String.Empty
    Public Property Stato As String
        Get
            Return sStato
        End Get
        Set(ByVal value As String)
            sStato = value
            If String.IsNullOrEmpty(Tipo) Then
                Me.ReadOnly = True
            Else
                If Not String.IsNullOrEmpty(sStato) Then
                    Me.ReadOnly = sStato.StartsWith("RO")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Text drawn in place of an empty value, initialised from the constant passed through
    ''' BaseApp.GetString.
    ''' </summary>
    Private sNullText As String = BaseApp.GetString(NULLTEXT_DEFAULT)
    Public Property NullText As String
        Get
            Return sNullText
        End Get
        Set(ByVal value As String)
            sNullText = value
        End Set
    End Property
    Private imaAlternativeImage As Image = Nothing
    Public Property AlternativeImage As Image
        Get
            Return imaAlternativeImage
        End Get
        Set(ByVal value As Image)
            ' Repaints the grid only when a different image reference is assigned. Me.DataGridView
            ' is dereferenced, so the cell must already belong to a grid when a new image is set.
            If imaAlternativeImage IsNot value Then
                imaAlternativeImage = value
                Me.DataGridView.Refresh()
            End If
        End Set
    End Property
    Private delePaintRenderer As PaintRendererDelegate(Of DataGridViewGeneralCell) = Nothing
    Public Delegate Function PaintRendererDelegate(Of T)(ByVal sender As T, ByVal graphics As Graphics, ByVal cellBounds As Rectangle, ByVal cellState As DataGridViewElementStates, ByVal cellStyle As DataGridViewCellStyle) As Boolean
    ''' <summary>
    ''' Setting a delegate adds it to the existing invocation list instead of replacing it, and only
    ''' Nothing clears the list. When several renderers are combined, all of them run and Paint sees
    ''' only the last one's Boolean result.
    ''' </summary>
    Public Overridable Property PaintRenderer() As PaintRendererDelegate(Of DataGridViewGeneralCell)
        Set(ByVal value As PaintRendererDelegate(Of DataGridViewGeneralCell))
            If value Is Nothing Then
                delePaintRenderer = Nothing
            ElseIf delePaintRenderer Is Nothing Then
                delePaintRenderer = value
            Else
                delePaintRenderer = DirectCast([Delegate].Combine(delePaintRenderer, value), PaintRendererDelegate(Of DataGridViewGeneralCell))
            End If
        End Set
        Protected Get
            Return delePaintRenderer
        End Get
    End Property
    Private deleSuggestedHeightProvider As SuggestedHeightProviderDelegate(Of DataGridViewGeneralCell) = Nothing
    Public Delegate Function SuggestedHeightProviderDelegate(Of T)(ByVal sender As T, ByVal iCurrentWidth As Integer) As Integer
    ''' <summary>
    ''' Combines providers the same way as PaintRenderer. With several providers, SuggestedHeight
    ''' uses the height returned by the last one.
    ''' </summary>
    Public Overridable Property SuggestedHeightProvider() As SuggestedHeightProviderDelegate(Of DataGridViewGeneralCell)
        Set(ByVal value As SuggestedHeightProviderDelegate(Of DataGridViewGeneralCell))
            If value Is Nothing Then
                deleSuggestedHeightProvider = Nothing
            ElseIf deleSuggestedHeightProvider Is Nothing Then
                deleSuggestedHeightProvider = value
            Else
                deleSuggestedHeightProvider = DirectCast([Delegate].Combine(deleSuggestedHeightProvider, value), SuggestedHeightProviderDelegate(Of DataGridViewGeneralCell))
            End If
        End Set
        Protected Get
            Return deleSuggestedHeightProvider
        End Get
    End Property
    Private sAccessibleName As String = String.Empty
    Public Overridable Property AccessibleName As String
        Get
            Return sAccessibleName
        End Get
        Set(ByVal value As String)
            sAccessibleName = value
        End Set
    End Property
    ''' <summary>
    ''' Every new cell starts with the system message-box font. The RTF box sets its own font
    ''' separately.
    ''' </summary>
    Public Sub New()
        Style.Font = SystemFonts.MessageBoxFont
    End Sub
    Protected Overrides Function GetPreferredSize(ByVal graphics As Graphics, ByVal cellStyle As DataGridViewCellStyle, ByVal rowIndex As Integer, ByVal constraintSize As Size) As Size
        Dim siz As Size
        Dim ibottom As Integer
        ' With no owning grid there is nothing to measure against, so (-1, -1) is returned.
        If Me.DataGridView Is Nothing Then
            Return New Size(-1, -1)
        Else
            ibottom = CInt(Me.Resizable)
            siz = MyBase.GetPreferredSize(graphics, cellStyle, rowIndex, constraintSize)
            Return siz
        End If
    End Function
    ''' <summary>
    ''' Renderers are tried in priority order: alternative image, then custom PaintRenderer, then
    ''' the RTF box, then plain title text. Each path clears the left, right and bottom borders
    ''' before drawing the border, so normally only the top edge is drawn between stacked cells.
    ''' </summary>
    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal cellState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)
        If AlternativeImage IsNot Nothing Then
            proPaintBackGround(graphics, cellBounds, cellState, cellStyle)
            proPaintAlternativeImage(graphics, cellBounds)
            advancedBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
            advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            advancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            proPaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
        Else
            If PaintRenderer IsNot Nothing Then
                proPaintBackGround(graphics, cellBounds, cellState, cellStyle)
                ' A False result from the renderer means it drew nothing, so the NullText
                ' placeholder is drawn over the background.
                If Not PaintRenderer(Me, graphics, cellBounds, cellState, cellStyle) Then
                    proPaintNullText(graphics, cellBounds, cellState, cellStyle)
                End If
                advancedBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
                advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
                advancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                proPaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
            Else
                If rtfTextBox IsNot Nothing Then
                    proPaintRTF(graphics, cellBounds, cellState, value, cellStyle)
                    advancedBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
                    advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
                    advancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                    proPaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
                Else
                    ' A cell without Tipo is treated as a title cell. It keeps its bottom border,
                    ' trims its text to one line and leaves room for state icons.
                    Dim boRowHeader As Boolean = String.IsNullOrEmpty(Tipo)
                    proPaintBackGround(graphics, cellBounds, cellState, cellStyle)
                    proPaintGeneralTitle(graphics, cellBounds, cellState, value, cellStyle, boRowHeader)
                    advancedBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
                    advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
                    If Not boRowHeader Then advancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                    proPaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
                End If
            End If
        End If
    End Sub
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' The RTF editor gets the raw stored string, and the row grows to at least 88 pixels so
        ' the editor has room. It is not shrunk back here.
        If Formato = FORMATO_RTF Then
            CType(Me.DataGridView.EditingControl, rtfEditor).RtfOrText = CStr(Me.Value)
            If Me.OwningRow.Height < 88 Then
                Me.OwningRow.Height = 88
            End If
        End If
    End Sub
    Protected Class DataGridViewGeneralCellAccessibleObject
        Inherits DataGridViewCell.DataGridViewCellAccessibleObject
        Public Sub New(ByVal cOwner As DataGridViewGeneralCell)
            MyBase.New(cOwner)
        End Sub
        Public Overrides ReadOnly Property Name As String
            Get
                ' An empty custom AccessibleName falls back to the base cell's name.
                Dim sName As String = CType(Me.Owner, DataGridViewGeneralCell).AccessibleName
                If String.IsNullOrEmpty(sName) Then
                    Name = MyBase.Name
                Else
                    Name = sName
                End If
            End Get
        End Property
    End Class
    Protected Overrides Function CreateAccessibilityInstance() As System.Windows.Forms.AccessibleObject
        Return New DataGridViewGeneralCellAccessibleObject(Me)
    End Function
    Public Overrides ReadOnly Property EditType() As Type
        Get
            ' RTF cells edit with rtfEditor. Other formats use the base editing type.
            If (Me.Formato = FORMATO_RTF) Then
                Return GetType(rtfEditor)
            End If
            Return MyBase.EditType
        End Get
    End Property
    ''' <summary>
    ''' Values are always treated as strings, and the setter discards any other type.
    ''' </summary>
    Public Overrides Property ValueType() As Type
        Get
            Return GetType(String)
        End Get
        Set(ByVal value As Type)
        End Set
    End Property
    Public Overrides ReadOnly Property FormattedValueType() As Type
        Get
            Return Me.ValueType()
        End Get
    End Property
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' New RTF rows start from an empty string so the RTF paths never see Nothing from a
            ' new row.
            If (Me.Formato = FORMATO_RTF) Then
                Return String.Empty
            End If
            Return MyBase.DefaultNewRowValue
        End Get
    End Property
    Protected Overrides Sub OnDataGridViewChanged()
        ' Icons and tooltips are looked up on the grid by string key each time the cell joins an
        ' rtfDataGridView. Other grids leave the previous values untouched.
        If Me.DataGridView IsNot Nothing AndAlso TypeOf Me.DataGridView Is rtfDataGridView Then
            Dim dgrVisite As rtfDataGridView = CType(Me.DataGridView, rtfDataGridView)
            imaStatoROZ = CType(dgrVisite("ImageStato.RO*"), Image)
            imaStatoRWZ = CType(dgrVisite("ImageStato.RW*"), Image)
            imaStatoZZR = CType(dgrVisite("ImageStato.*R"), Image)
            imaStatoZZX = CType(dgrVisite("ImageStato.*X"), Image)
            sToolTipTextStatoROZ = CStr(dgrVisite("ToolTipTextStato.RO*"))
            sToolTipTextStatoRWZ = CStr(dgrVisite("ToolTipTextStato.RW*"))
            sToolTipTextStatoZZR = CStr(dgrVisite("ToolTipTextStato.*R"))
            sToolTipTextStatoZZX = CStr(dgrVisite("ToolTipTextStato.*X"))
            ' Missing tooltip entries are normalised to empty and then replaced with the default
            ' texts, so the hover code can compare them without null checks.
            sToolTipTextStatoROZ = If(sToolTipTextStatoROZ Is Nothing, String.Empty, sToolTipTextStatoROZ)
            sToolTipTextStatoRWZ = If(sToolTipTextStatoRWZ Is Nothing, String.Empty, sToolTipTextStatoRWZ)
            sToolTipTextStatoZZR = If(sToolTipTextStatoZZR Is Nothing, String.Empty, sToolTipTextStatoZZR)
            sToolTipTextStatoZZX = If(sToolTipTextStatoZZX Is Nothing, String.Empty, sToolTipTextStatoZZX)
            If String.IsNullOrEmpty(sToolTipTextStatoROZ) Then sToolTipTextStatoROZ = BaseApp.GetString("Campo a sola lettura")
            If String.IsNullOrEmpty(sToolTipTextStatoRWZ) Then sToolTipTextStatoRWZ = BaseApp.GetString("Campo modificabile dall'utente")
            If String.IsNullOrEmpty(sToolTipTextStatoZZR) Then sToolTipTextStatoZZR = BaseApp.GetString("Campo visualizzato in stampa")
            If String.IsNullOrEmpty(sToolTipTextStatoZZX) Then sToolTipTextStatoZZX = BaseApp.GetString("Campo non visualizzato in stampa")
        End If
        MyBase.OnDataGridViewChanged()
    End Sub
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs, ByVal rowIndex As Integer)
        Dim cCell As DataGridViewCell
        Dim dgrVisite As rtfDataGridView
        cCell = Me.DataGridView.CurrentCell
        If (Not cCell Is Nothing) And (cCell.ColumnIndex >= 0) And (rowIndex >= 0) Then
            If TypeOf Me.DataGridView Is rtfDataGridView Then
                dgrVisite = CType(Me.DataGridView, rtfDataGridView)
                ' An even row is a title row, and Space, plus or minus on it toggles the value row
                ' directly below it (rowIndex + 1).
                If rowIndex Mod 2 = 0 Then
                    If (e.KeyCode = Keys.Space) Or (e.KeyCode = Keys.Add) Or (e.KeyCode = Keys.Subtract) Or (e.KeyCode = Keys.Oemplus) Or (e.KeyCode = Keys.OemMinus) Then
                        dgrVisite.ExpandCollapseRow(rowIndex + 1)
                    End If
                Else
                    ' On a value row, F2 starts editing only when neither the cell nor the grid is
                    ' read-only. A non-empty Tipo other than "EDI" goes to the grid's special
                    ' editor; an empty Tipo or "EDI" opens the normal editing control.
                    If (Not Me.ReadOnly) AndAlso (Not dgrVisite.ReadOnly) AndAlso e.KeyCode = Keys.F2 Then
                        If Not String.IsNullOrEmpty(Tipo) AndAlso Tipo <> TIPO_EDI Then
                            dgrVisite.OnSpecialEditing(Me, New DataGridViewCellEventArgs(cCell.ColumnIndex, rowIndex))
                        Else
                            dgrVisite.BeginEdit(False)
                        End If
                    End If
                End If
            End If
        End If
        MyBase.OnKeyDown(e, rowIndex)
    End Sub
    Protected Overrides Sub OnDoubleClick(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim dgrVisite As rtfDataGridView
        If (e.ColumnIndex >= 0) And (e.RowIndex >= 0) Then
            If TypeOf Me.DataGridView Is rtfDataGridView Then
                dgrVisite = CType(Me.DataGridView, rtfDataGridView)
                ' Same split as OnKeyDown: a double-click on a title row expands or collapses the
                ' next row, and on a value row it starts editing.
                If e.RowIndex Mod 2 = 0 Then
                    dgrVisite.ExpandCollapseRow(e.RowIndex + 1)
                Else
                    If (Not Me.ReadOnly) AndAlso (Not dgrVisite.ReadOnly) Then
                        If Not String.IsNullOrEmpty(Tipo) AndAlso Tipo <> TIPO_EDI Then
                            dgrVisite.OnSpecialEditing(Me, e)
                        Else
                            dgrVisite.BeginEdit(False)
                        End If
                    End If
                End If
            End If
        End If
        MyBase.OnDoubleClick(e)
    End Sub
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If Not String.IsNullOrEmpty(Stato) AndAlso TypeOf Me.DataGridView Is rtfDataGridView Then
            Dim dgrVisite As rtfDataGridView = CType(Me.DataGridView, rtfDataGridView)
            ' Hover help applies only to title cells (empty Tipo) that have a Stato, and only
            ' while the grid's help system and custom tooltip are available. Offsets are measured
            ' on column 0's display rectangle of this row.
            If dgrVisite.ShowHelpSystem AndAlso dgrVisite.CustomToolTip IsNot Nothing AndAlso String.IsNullOrEmpty(Tipo) Then
                Dim rect As Rectangle = dgrVisite.GetCellDisplayRectangle(0, Me.RowIndex, True)
                Dim stt As String = String.Empty
                Dim nOfs1 As Integer = rect.Width - (If(imaStatoZZR Is Nothing, 0, imaStatoZZR.Width + 2))
                Dim nOfs2 As Integer = nOfs1 - (If(imaStatoRWZ Is Nothing, 0, imaStatoRWZ.Width + 2))
                Dim posx As Integer = rect.X
                ' Hit zones are measured from the cell's right edge, matching where
                ' proPaintStateIcon draws. The rightmost slot, the print-state image plus its
                ' 2-pixel gap, is the print state. The next slot, the read/write image plus its
                ' gap, is the edit state. Example: width 200 with 16-pixel images gives nOfs1 =
                ' 182 and nOfs2 = 164, so e.X = 170 shows the read/write tooltip.
                If e.X >= nOfs1 Then
                    If Stato.EndsWith("R") Then
                        stt = sToolTipTextStatoZZR
                    ElseIf Stato.EndsWith("X") Then
                        stt = sToolTipTextStatoZZX
                    End If
                    posx = nOfs1
                ElseIf e.X >= nOfs2 Then
                    If Stato.StartsWith("RW") Then
                        stt = sToolTipTextStatoRWZ
                    ElseIf Stato.StartsWith("RO") Then
                        stt = sToolTipTextStatoROZ
                    End If
                    posx = nOfs2
                End If
                If Not String.IsNullOrEmpty(stt) Then
                    ' A tooltip text containing "{0}" gets the cell value inserted, e.g. a
                    ' template "{0} is read-only" with Value "Name" shows "Name is read-only".
                    If stt.Contains("{0}") AndAlso Value IsNot Nothing Then
                        stt = String.Format(stt, Value.ToString)
                    End If
                    ' Tag holds the text currently shown, so moving within the same zone does not
                    ' call Show again on every mouse move.
                    If dgrVisite.CustomToolTip.Tag <> stt Then
                        dgrVisite.CustomToolTip.Show(stt, dgrVisite, posx, rect.Bottom)
                        dgrVisite.CustomToolTip.Tag = stt
                        dgrVisite.Cursor = Cursors.Hand
                    End If
                Else
                    ' Outside both icon zones the tooltip is hidden and Tag is cleared, so
                    ' re-entering a zone shows it again.
                    dgrVisite.CustomToolTip.Hide(dgrVisite)
                    dgrVisite.CustomToolTip.Tag = String.Empty
                    dgrVisite.Cursor = Cursors.Default
                End If
            End If
        End If
        MyBase.OnMouseMove(e)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If (e.ColumnIndex >= 0) And (e.RowIndex >= 0) AndAlso TypeOf Me.DataGridView Is rtfDataGridView Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' State clicks are only handled on title rows (even index) with the left button,
                ' and only when the help system and tooltip are active, the same conditions used
                ' for hover.
                If e.RowIndex Mod 2 = 0 Then
                    Dim dgrVisite As rtfDataGridView = CType(Me.DataGridView, rtfDataGridView)
                    If Not String.IsNullOrEmpty(Stato) AndAlso TypeOf Me.DataGridView Is rtfDataGridView Then
                        If dgrVisite.ShowHelpSystem AndAlso dgrVisite.CustomToolTip IsNot Nothing Then
                            Dim rect As Rectangle = dgrVisite.GetCellDisplayRectangle(0, Me.RowIndex, True)
                            Dim nOfs1 As Integer = rect.Width - (If(imaStatoZZR Is Nothing, 0, imaStatoZZR.Width + 2))
                            Dim nOfs2 As Integer = nOfs1 - (If(imaStatoRWZ Is Nothing, 0, imaStatoRWZ.Width + 2))
                            Dim posx As Integer = rect.X
                            ' Zones follow proPaintStateIcon, 2-pixel gaps included. A left click on the right slot
                            ' of a title row raises the print-scope change, and a click on the
                            ' slot to its left raises the read/write change.
                            If e.X >= nOfs1 Then
                                dgrVisite.OnChangingCellStateScope(Me)
                            ElseIf e.X >= nOfs2 Then
                                dgrVisite.OnChangingCellStateReadWrite(Me)
                            End If
                        End If
                    End If
                End If
            End If
        End If
        MyBase.OnMouseUp(e)
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal rowIndex As Integer)
        If Not String.IsNullOrEmpty(Stato) AndAlso TypeOf Me.DataGridView Is rtfDataGridView Then
            Dim dgrVisite As rtfDataGridView = CType(Me.DataGridView, rtfDataGridView)
            ' Clears the hover state set by OnMouseMove under the same conditions, so the hand
            ' cursor does not stay after the pointer leaves.
            If dgrVisite.ShowHelpSystem AndAlso dgrVisite.CustomToolTip IsNot Nothing AndAlso String.IsNullOrEmpty(Tipo) Then
                dgrVisite.CustomToolTip.Hide(dgrVisite)
                dgrVisite.CustomToolTip.Tag = String.Empty
                dgrVisite.Cursor = Cursors.Default
            End If
        End If
        MyBase.OnMouseLeave(rowIndex)
    End Sub
    ''' <summary>
    ''' Returns the row height wanted for this cell, never less than 22 pixels, using the same
    ''' priority as Paint: the image height, then the provider's result, then the RTF line count. An
    ''' empty RTF value, or a cell with none of these, keeps 22.
    ''' </summary>
    Public Function SuggestedHeight() As Integer
        Dim iret As Integer = 22
        If AlternativeImage IsNot Nothing Then
            iret = AlternativeImage.Height
            If iret < 22 Then iret = 22
        ElseIf SuggestedHeightProvider IsNot Nothing Then
            Dim iw As Integer = Me.Size.Width
            iret = SuggestedHeightProvider(Me, iw)
            If iret < 22 Then iret = 22
        ElseIf rtfTextBox IsNot Nothing Then
            Dim sValue As String = If(Me.Value Is Nothing OrElse String.IsNullOrEmpty(Me.Value.ToString), String.Empty, Me.Value.ToString)
            If Not String.IsNullOrEmpty(sValue) Then
                Dim iw As Integer = Me.Size.Width
                ' A width of exactly 100 is taken as not yet laid out, and the grid width minus 48
                ' is used instead, e.g. a 600-pixel grid gives 552.
                If iw = 100 AndAlso iw < Me.DataGridView.Width Then
                    iw = Me.DataGridView.Width - 48
                End If
                proAssignRtfProperty(sValue)
                rtfTextBox.Width = iw
                Dim fnt As Font = rtfTextBox.Font
                Dim iRtfLen As Integer = rtfTextBox.Text.Length
                ' The line index of the last character, plus one, gives the number of lines after
                ' wrapping at width iw. For example, 3 lines with a 13-pixel measured line height
                ' give 3 * 13 + 0 + 2 = 41.
                Dim iLinesCountRtf As Integer = rtfTextBox.GetLineFromCharIndex(iRtfLen) + 1
                Dim iFreeSpace As Integer = 0
                iret = (TextRenderer.MeasureText(" ", fnt).Height * iLinesCountRtf) + iFreeSpace + 2 'Lascio un po' di spazio libero a piè di cella...
                If iret < 22 Then iret = 22
            End If
        End If
        Return iret
    End Function
    ''' <summary>
    ''' A cell is empty when it has neither a value nor an alternative image. For RTF cells, an
    ''' empty string also counts as empty, and so does RTF whose plain text is only whitespace.
    ''' </summary>
    Public Function IsNull() As Boolean
        Dim boIsNull As Boolean = Me.Value Is Nothing And AlternativeImage Is Nothing
        If Formato = FORMATO_RTF AndAlso Not boIsNull AndAlso Me.Value IsNot Nothing Then
            If String.IsNullOrEmpty(Me.Value.ToString) Then
                boIsNull = True
            ElseIf rtfTextBox IsNot Nothing Then
                Dim sRTF As String = Me.Value.ToString
                ' RTF containing \pict is counted as non-empty without loading it, because a
                ' picture alone leaves no visible text to trim. Loading also changes the box's
                ' content, which the paint and height code reload before they use it.
                If Not sRTF.Contains("\pict") Then
                    proAssignRtfProperty(sRTF)
                    boIsNull = String.IsNullOrEmpty(rtfTextBox.Text.Trim)
                End If
            End If
        End If
        Return boIsNull
    End Function
    Protected Overridable Sub proPaintAlternativeImage(ByVal graphics As Graphics, ByVal cellBounds As Rectangle)
        Dim iPosX As Integer = cellBounds.X
        Dim iPosY As Integer = cellBounds.Y
        ' The image is drawn at its own size from the cell's top-left corner. Parts beyond the
        ' cell bounds are clipped by the grid.
        graphics.DrawImageUnscaled(AlternativeImage, iPosX, iPosY)
    End Sub
    Protected Overridable Sub proPaintRTF(ByVal graphics As System.Drawing.Graphics, ByVal cellBounds As System.Drawing.Rectangle, ByVal cellState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle)
        ' IsNull is checked before value.ToString, so an empty or whitespace-only RTF value falls
        ' through to the NullText placeholder.
        Dim sValue As String = If(IsNull(), String.Empty, value.ToString)
        If Not String.IsNullOrEmpty(sValue) Then
            Dim boSelected As Boolean = ((cellState And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected)
            ' Rendering goes into an off-screen bitmap of the cell's size first, then onto the
            ' grid. Content taller than the cell is cut off at its bottom edge.
            Using bmpVisual As New Bitmap(cellBounds.Width, cellBounds.Height)
                Using grfVisual As Graphics = Graphics.FromImage(bmpVisual)
                    If Not boSelected Then 'Disegno lo sfondo
                        grfVisual.Clear(cellStyle.BackColor)
                    Else
                        grfVisual.Clear(cellStyle.SelectionBackColor)
                    End If
                    Dim ps As New PageSettings
                    ' The print page is at least 1024 pixels high, or the cell height if taller,
                    ' so the box's Print call is not limited by the page height when laying out
                    ' text.
                    Dim iHei As Integer = 1024
                    If cellBounds.Height > iHei Then iHei = cellBounds.Height
                    Dim rectPage As New Rectangle(0, 0, cellBounds.Width, iHei)
                    Dim evnt As New PrintPageEventArgs(grfVisual, rectPage, rectPage, ps)
                    proAssignRtfProperty(sValue)
                    ' The box background follows the selection state so it matches the bitmap
                    ' cleared just above.
                    rtfTextBox.BackColor = If(boSelected, cellStyle.SelectionBackColor, cellStyle.BackColor)
                    rtfTextBox.Print(0, rtfTextBox.TextLength, evnt)
                End Using
                graphics.DrawImage(bmpVisual, cellBounds)
            End Using
        Else
            proPaintBackGround(graphics, cellBounds, cellState, cellStyle)
            proPaintNullText(graphics, cellBounds, cellState, cellStyle)
        End If
    End Sub
    Protected Overridable Sub proPaintGeneralTitle(ByVal graphics As System.Drawing.Graphics, ByVal cellBounds As System.Drawing.Rectangle, ByVal cellState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal boTitleCell As Boolean)
        If value IsNot Nothing AndAlso Not String.IsNullOrEmpty(value.ToString) Then
            Dim boSelected As Boolean = cellState.HasFlag(DataGridViewElementStates.Selected)
            Using brshFore As New SolidBrush(If(boSelected, cellStyle.SelectionForeColor, cellStyle.ForeColor))
                Using strFormat As New StringFormat
                    Dim rctLayout As Rectangle
                    strFormat.Alignment = StringAlignment.Near
                    ' Text is aligned to the bottom of a rectangle 2 pixels shorter than the cell,
                    ' so it sits just above the bottom border.
                    strFormat.LineAlignment = StringAlignment.Far
                    ' Title text is kept to one line with word ellipsis. When Stato is set, 22
                    ' pixels on the right are kept free for the state icons that proPaintStateIcon
                    ' draws there.
                    If boTitleCell Then
                        strFormat.Trimming = StringTrimming.EllipsisWord
                        strFormat.FormatFlags = StringFormatFlags.NoWrap
                        rctLayout = New Rectangle(cellBounds.X, cellBounds.Y, cellBounds.Width - (If(String.IsNullOrEmpty(Stato), 0, 22)), cellBounds.Height - 2)
                    Else
                        rctLayout = New Rectangle(cellBounds.X, cellBounds.Y, cellBounds.Width, cellBounds.Height - 2)
                    End If
                    Dim pos_sx As Integer = cellBounds.X
                    Dim pos_dy As Integer = cellBounds.Y + cellBounds.Height - 2
                    graphics.DrawString(value.ToString, cellStyle.Font, brshFore, rctLayout, strFormat)
                    strFormat.Dispose()
                End Using
                brshFore.Dispose()
            End Using
            ' Icons are drawn only on title cells with a Stato, after the text, so they are drawn
            ' over any text that runs into their area.
            If boTitleCell AndAlso Not String.IsNullOrEmpty(Stato) Then
                proPaintStateIcon(graphics, cellBounds, cellStyle)
            End If
        Else
            proPaintNullText(graphics, cellBounds, cellState, cellStyle)
        End If
    End Sub
    Protected Overridable Sub proPaintBackGround(ByVal graphics As System.Drawing.Graphics, ByVal cellBounds As System.Drawing.Rectangle, ByVal cellState As System.Windows.Forms.DataGridViewElementStates, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle)
        ' Fills the whole cell with the selection or normal background colour, depending on the
        ' Selected flag.
        Dim boSelected As Boolean = cellState.HasFlag(DataGridViewElementStates.Selected)
        Using brshBack As New SolidBrush(If(boSelected, cellStyle.SelectionBackColor, cellStyle.BackColor))
            graphics.FillRectangle(brshBack, cellBounds)
            brshBack.Dispose()
        End Using
    End Sub
    Protected Overridable Sub proPaintNullText(ByVal graphics As System.Drawing.Graphics, ByVal cellBounds As System.Drawing.Rectangle, ByVal cellState As System.Windows.Forms.DataGridViewElementStates, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle)
        ' The placeholder uses the theme's cue-banner colour when a theme manager exists,
        ' otherwise light grey (192, 192, 192). It is drawn centred, in italics and on one line.
        If Not String.IsNullOrEmpty(NullText) Then
            Using brshFore As New SolidBrush(If(BaseApp.Current.ThemeMan Is Nothing, Color.FromArgb(192, 192, 192), BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.CueBannerCustom)))
                Using strFormat As New StringFormat
                    strFormat.Alignment = StringAlignment.Center
                    strFormat.LineAlignment = StringAlignment.Center
                    strFormat.Trimming = StringTrimming.EllipsisWord
                    strFormat.FormatFlags = StringFormatFlags.NoWrap
                    Using fontMgr As New Font(cellStyle.Font, FontStyle.Italic)
                        graphics.DrawString(Me.NullText, fontMgr, brshFore, cellBounds, strFormat)
                        fontMgr.Dispose()
                    End Using
                    strFormat.Dispose()
                End Using
                brshFore.Dispose()
            End Using
        End If
    End Sub
    Protected Overridable Sub proPaintBorder(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle)
        MyBase.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
    End Sub
    ''' <summary>
    ''' Icons are placed from the cell's right edge leftwards, each taking its width plus a 2-pixel
    ''' gap. The print-state image (R/X suffix) goes rightmost even though its variable is called
    ''' imaLeft, and the RW/RO image goes to its left. The hover and click zones in the mouse
    ''' handlers use the same layout.
    ''' </summary>
    Protected Overridable Sub proPaintStateIcon(ByVal graphics As Graphics, ByVal cellBounds As Rectangle, ByVal cellStyle As DataGridViewCellStyle)
        Dim imaLeft As Image = Nothing
        Dim imaRight As Image = Nothing
        Dim pos_dx As Integer = (cellBounds.X + cellBounds.Width)
        Dim pos_sy As Integer = (cellBounds.Y + 6)
        Dim ofs_x As Integer = 2
        If Stato.EndsWith("R") Then
            imaLeft = imaStatoZZR
        ElseIf Stato.EndsWith("X") Then
            imaLeft = imaStatoZZX
        End If
        If Stato.StartsWith("RW") Then
            imaRight = imaStatoRWZ
        ElseIf Stato.StartsWith("RO") Then
            imaRight = imaStatoROZ
        End If
        If imaLeft IsNot Nothing Then
            pos_dx = pos_dx - (imaLeft.Width + ofs_x)
            ' An icon whose left edge would not be greater than 0 is not drawn. The next icon is
            ' still offset, so it is skipped as well.
            If pos_dx > 0 Then
                graphics.DrawImage(imaLeft, pos_dx, pos_sy, imaLeft.Width, imaLeft.Height)
            End If
        End If
        If imaRight IsNot Nothing Then
            pos_dx = pos_dx - (imaRight.Width + ofs_x)
            If pos_dx > 0 Then
                graphics.DrawImage(imaRight, pos_dx, pos_sy, imaRight.Width, imaRight.Height)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads a stored value into the hidden box and returns True only when it was loaded as RTF or
    ''' already matched the box's current RTF. Leading CR, LF, tab and space are stripped before the
    ''' "{\rtf" header check.
    ''' </summary>
    Protected Overridable Function proAssignRtfProperty(ByVal sRTFText As String) As Boolean
        Dim boret As Boolean = False
        Try
            If rtfTextBox.Rtf <> sRTFText Then
                Dim sToTest As String = sRTFText.TrimStart(Convert.ToChar(13), Convert.ToChar(10), Convert.ToChar(9), Convert.ToChar(32))
                If sToTest.StartsWith("{\rtf", StringComparison.Ordinal) Then
                    rtfTextBox.Rtf = sToTest
                    boret = True
                End If
            Else
                boret = True
            End If
        Catch ex As Exception
            boret = False
        Finally
            ' Non-RTF input is shown as plain text. Its generated RTF then gets the same \fs17 to
            ' \fs16 size change as in the Formato setter, so plain values match the 8-point font.
            If Not boret Then
                rtfTextBox.Text = sRTFText
                rtfTextBox.Rtf = Replace(rtfTextBox.Rtf, "\fs17", "\fs16")
            End If
        End Try
        Return boret
    End Function
End Class
End Namespace
