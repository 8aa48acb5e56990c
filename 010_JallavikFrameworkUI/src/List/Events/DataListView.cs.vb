' Defines event-argument types for list-view row events and three cell renderers built on the
' ObjectListView BaseRenderer. The cancel arguments carry the affected row object, plus either a
' proposed check state or a value with an optional format and column name, and handlers can veto
' the action through the inherited Cancel flag. The layout-editing arguments carry an aspect name
' with a data type name, maximum length, managed flag and type. The checkbox renderer matches the
' cell's aspect against a table of values per check state and draws the matching glyph centred in
' the cell. The radio-button renderer draws row selection as a radio glyph, and the severity
' renderer turns a numeric aspect into the global logger's 16-pixel picture and description.
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Enums
Imports BrightIdeasSoftware
Namespace List.Events

    ''' <summary>
    ''' Base cancellable argument for row events; the row object can be replaced only by derived
    ''' classes because its setter is Protected.
    ''' </summary>
    Public Class DataListViewCancelEventArgs
        Inherits ComponentModel.CancelEventArgs
        Private objRowObject As Object
        Public Overridable Property RowObject As Object
            Get
                Return objRowObject
            End Get
            Protected Set(value As Object)
                objRowObject = value
            End Set
        End Property
        ''' <summary>
        ''' The ByRef parameter only gives the stored reference; the argument keeps its own field,
        ''' so later reassigning the caller's variable does not change RowObject.
        ''' </summary>
        Public Sub New(ByRef obj As Object)
            objRowObject = obj
        End Sub
    End Class

    ''' <summary>
    ''' Carries the proposed check state for a row, so a handler can inspect or change CheckValue,
    ''' or set Cancel to reject it.
    ''' </summary>
    Public Class DataListViewCheckStateCancelEventArgs
        Inherits DataListViewCancelEventArgs
        Public Overridable Property CheckValue As Windows.Forms.CheckState
        ''' <summary>
        ''' When no check value is passed, CheckValue starts as Unchecked.
        ''' </summary>
        Public Sub New(ByRef obj As Object,
                        Optional ByRef iCheckValueNEW As Windows.Forms.CheckState = Windows.Forms.CheckState.Unchecked)
            MyBase.new(obj)
            CheckValue = iCheckValueNEW
        End Sub
    End Class

    ''' <summary>
    ''' Carries a row's value together with an optional format string and column name; Value and
    ''' Format stay publicly writable so a handler can rewrite them, while Column is fixed after
    ''' construction.
    ''' </summary>
    Public Class DataListViewValueCancelEventArgs
        Inherits DataListViewCancelEventArgs
        Public Overridable Property Value As Object
        Private sColumn As String
        Public Overridable Property Column As String
            Get
                Return sColumn
            End Get
            Protected Set(value As String)
                sColumn = value
            End Set
        End Property
        Public Overridable Property Format As String

        ''' <summary>
        ''' Format and column default to empty strings when omitted, so handlers should treat an
        ''' empty Column as "no column given".
        ''' </summary>
        Public Sub New(ByRef obj As Object,
                        ByRef objValueNEW As Object,
                        Optional ByRef sFormatNEW As String = "",
                        Optional ByRef sColumnNEW As String = "")
            MyBase.New(obj)
            Value = objValueNEW
            Format = sFormatNEW
            sColumn = sColumnNEW
        End Sub
    End Class

    ''' <summary>
    ''' Describes one aspect's editing properties while a layout loads; handlers may fill in
    ''' DataTypeName, MaxLength, IsManaged and DataType.
    ''' </summary>
    Public Class DataListViewLoadingLayoutEditingPropertiesEventArgs
        Inherits EventArgs
        Private sAspectName As String
        Public Overridable Property AspectName As String
            Get
                Return sAspectName
            End Get
            Protected Set(value As String)
                sAspectName = value
            End Set
        End Property

        Public Overridable Property DataTypeName As String
        Public Overridable Property MaxLength As Integer
        Public Overridable Property IsManaged As Boolean
        Public Overridable Property DataType As Type

        ''' <summary>
        ''' The shorter constructors chain to the full one with "string" and -1 for any part they do
        ''' not receive.
        ''' </summary>
        Public Sub New(sAspectNameNEW As String)
            Me.New(sAspectNameNEW, "string", -1)
        End Sub

        Public Sub New(sAspectNameNEW As String, sDataTypeNameNEW As String)
            Me.New(sAspectNameNEW, sDataTypeNameNEW, -1)
        End Sub

        ''' <summary>
        ''' DataType is always set to String here, whatever DataTypeName says, and IsManaged starts
        ''' False; a handler must set both if they should differ.
        ''' </summary>
        Public Sub New(sAspectNameNEW As String, sDataTypeNameNEW As String, iMaxLengthNEW As Integer)
            sAspectName = sAspectNameNEW
            DataTypeName = sDataTypeNameNEW
            MaxLength = iMaxLengthNEW
            IsManaged = False
            DataType = GetType(String)
        End Sub
    End Class

End Namespace

Namespace List.Renderer

    ''' <summary>
    ''' Draws a checkbox whose state comes from comparing the cell aspect with the value stored for
    ''' each check state, switching to disabled glyphs when the cell cannot be edited.
    ''' </summary>
    Public Class EnableDisableCheckboxCellRenderer
        Inherits BaseRenderer

        ''' <summary>
        ''' Maps each check state to the aspect value that shows it; several states may hold equal
        ''' values, in which case the first one reached in Render wins.
        ''' </summary>
        Private dicCheckBoxValues As Dictionary(Of enEnableDisableCheckState, Object)
        ''' <summary>
        ''' Reading a state that has no entry, or reading before any table exists, returns Nothing,
        ''' which Render treats as "never matches".
        ''' </summary>
        Default Public Overridable Property CheckBoxValues(iCheckState As enEnableDisableCheckState) As Object
            Get
                Dim objResult = Nothing
                If (dicCheckBoxValues IsNot Nothing) AndAlso
                    (Not dicCheckBoxValues.TryGetValue(iCheckState, objResult)) Then
                    objResult = Nothing
                End If
                Return objResult
            End Get
            Set(value As Object)
                ' Setting a value creates the table on first use; for an existing key the old
                ' entry is removed before adding, so a set replaces rather than throws on a
                ' duplicate key.
                If (dicCheckBoxValues Is Nothing) Then
                    dicCheckBoxValues = New Dictionary(Of enEnableDisableCheckState, Object)() From
                                        {{iCheckState, value}}
                Else
                    If dicCheckBoxValues.ContainsKey(iCheckState) Then
                        dicCheckBoxValues.Remove(iCheckState)
                    End If
                    dicCheckBoxValues.Add(iCheckState, value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Works out a check state, converts it to a visual-styles checkbox state, then draws the
        ''' glyph centred in r over the background.
        ''' </summary>
        Public Overrides Sub Render(g As Graphics, r As Rectangle)

            DrawBackground(g, r)

            ' With a Nothing aspect, or one that matches no stored value, the cell keeps
            ' UncheckedNormal, and the disabled adjustment below is skipped.
            Dim iCheckState As enEnableDisableCheckState = enEnableDisableCheckState.UncheckedNormal
            Dim iCheckBoxState As Windows.Forms.VisualStyles.CheckBoxState = Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal

            ' Determine whether this checkbox cell is editable or not
            Dim isCellActive As Boolean = (MyBase.ListView.Enabled AndAlso (MyBase.ListView.CellEditActivation <> ObjectListView.CellEditActivateMode.None AndAlso MyBase.Column.IsEditable))
            Dim isCellHot As Boolean = False

            If (MyBase.Aspect IsNot Nothing) Then
                ' Walks the enum values in numeric order from MixedDisabled to MixedNormal and
                ' stops at the first state whose stored value equals the aspect.
                For iKey As enEnableDisableCheckState = enEnableDisableCheckState.MixedDisabled To enEnableDisableCheckState.MixedNormal
                    Dim objTemp = Me.CheckBoxValues(iKey)
                    If (objTemp IsNot Nothing) Then
                        Dim bMatch As Boolean = False
                        Try
                            ' The comparison is late bound on two Object values, so mismatched
                            ' types such as a Boolean against a non-numeric string can raise
                            ' InvalidCastException, which is caught below.
                            bMatch = CBool(objTemp = Me.Aspect)
                        Catch ex As InvalidCastException
                            ' Values that cannot be compared are treated as not matching.
                        End Try
                        If (bMatch) Then
                            iCheckState = iKey
                            Exit For
                        End If
                    End If
                Next
                ' If the cell is disabled, use the Disabled checkstate instead of the Normal
                If (Not isCellActive) Then
                    ' Only the three Normal states are swapped for their Disabled versions; a
                    ' state matched directly to a Disabled value stays as it is.
                    If (iCheckState = enEnableDisableCheckState.MixedNormal) Then
                        iCheckState = enEnableDisableCheckState.MixedDisabled
                    End If
                    If (iCheckState = enEnableDisableCheckState.CheckedNormal) Then
                        iCheckState = enEnableDisableCheckState.CheckedDisabled
                    End If
                    If (iCheckState = enEnableDisableCheckState.UncheckedNormal) Then
                        iCheckState = enEnableDisableCheckState.UncheckedDisabled
                    End If
                End If
            End If

            ' Set the CheckBox state according to the CheckState
            Select Case (iCheckState)
                Case enEnableDisableCheckState.MixedDisabled
                    iCheckBoxState = windows.forms.VisualStyles.CheckBoxState.MixedDisabled
                Case enEnableDisableCheckState.UncheckedDisabled
                    iCheckBoxState = windows.forms.VisualStyles.CheckBoxState.UncheckedDisabled
                Case enEnableDisableCheckState.CheckedDisabled
                    iCheckBoxState = windows.forms.VisualStyles.CheckBoxState.CheckedDisabled
                Case enEnableDisableCheckState.UncheckedNormal
                    iCheckBoxState = If(isCellHot, windows.forms.VisualStyles.CheckBoxState.UncheckedHot, windows.forms.VisualStyles.CheckBoxState.UncheckedNormal)
                Case enEnableDisableCheckState.CheckedNormal
                    iCheckBoxState = If(isCellHot, windows.forms.VisualStyles.CheckBoxState.CheckedHot, windows.forms.VisualStyles.CheckBoxState.CheckedNormal)
                Case enEnableDisableCheckState.MixedNormal
                    iCheckBoxState = If(isCellHot, windows.forms.VisualStyles.CheckBoxState.MixedHot, windows.forms.VisualStyles.CheckBoxState.MixedNormal)
            End Select

            ' The checkbox needs to be centred within the cell (which is not vitally important if the
            ' row is a standard height (16px), but is more noticeable if the row height is larger)
            ' Centre the checkbox within its cell
            Dim checkBoxSize As Size = windows.forms.CheckBoxRenderer.GetGlyphSize(g, iCheckBoxState)
            ' Integer division centres the glyph; for example a 40 by 20 cell with a 13 by 13
            ' glyph gives dx = 27 \ 2 = 13 and dy = 7 \ 2 = 3. A cell smaller than the glyph gives
            ' a negative offset, so the glyph overhangs the cell.
            Dim dx As Integer = ((r.Width - checkBoxSize.Width) \ 2)
            Dim dy As Integer = ((r.Height - checkBoxSize.Height) \ 2)

            Dim p As Point = New Point(r.Location.X() + dx, r.Location.Y() + dy)

            ' We can now draw the CheckBox
            windows.forms.CheckBoxRenderer.DrawCheckBox(g, p, iCheckBoxState)
        End Sub

        ''' <summary>
        ''' The default maps False to unchecked and True to checked, for Boolean aspects.
        ''' </summary>
        Public Sub New()
            Me.New(False, True)
        End Sub

        ''' <summary>
        ''' Only the two Normal states get values here; the Disabled and Mixed states stay unmapped
        ''' unless set later through CheckBoxValues.
        ''' </summary>
        Public Sub New(objFalseValue As Object, objTrueValue As Object)
            dicCheckBoxValues = New Dictionary(Of enEnableDisableCheckState, Object) From {
                                    {enEnableDisableCheckState.UncheckedNormal, objFalseValue},
                                    {enEnableDisableCheckState.CheckedNormal, objTrueValue}
                                }
        End Sub

        ''' <summary>
        ''' Adds explicit values for the disabled unchecked and checked states, so an aspect value
        ''' can force a disabled look even in an editable cell.
        ''' </summary>
        Public Sub New(objFalseValue As Object, objTrueValue As Object,
                       objFalseDisabledValue As Object, objTrueDisabledValue As Object)
            dicCheckBoxValues = New Dictionary(Of enEnableDisableCheckState, Object) From {
                                    {enEnableDisableCheckState.UncheckedNormal, objFalseValue},
                                    {enEnableDisableCheckState.CheckedNormal, objTrueValue},
                                    {enEnableDisableCheckState.UncheckedDisabled, objFalseDisabledValue},
                                    {enEnableDisableCheckState.CheckedDisabled, objTrueDisabledValue}
                                }
        End Sub

    End Class

    ''' <summary>
    ''' Draws a radio button that is checked when the row is selected, using disabled glyphs when
    ''' the whole list view is disabled.
    ''' </summary>
    Public Class RadioButtonCellRenderer
        Inherits BaseRenderer

        ''' <summary>
        ''' The glyph state depends only on the list view's Enabled flag and the row's selection,
        ''' not on the aspect value.
        ''' </summary>
        Public Overrides Sub Render(g As Graphics, r As Rectangle)

            DrawBackground(g, r)

            Dim radioButtonState As System.Windows.Forms.VisualStyles.RadioButtonState =
                windows.forms.VisualStyles.RadioButtonState.UncheckedNormal

            If MyBase.ListView.Enabled Then
                Dim normalVisual As Boolean = False
                If MyBase.IsItemSelected Then
                    radioButtonState = If(normalVisual, windows.forms.VisualStyles.RadioButtonState.CheckedHot, windows.forms.VisualStyles.RadioButtonState.CheckedNormal)
                Else
                    radioButtonState = If(normalVisual, windows.forms.VisualStyles.RadioButtonState.UncheckedHot, windows.forms.VisualStyles.RadioButtonState.UncheckedNormal)
                End If
            Else
                radioButtonState = If(MyBase.IsItemSelected, windows.forms.VisualStyles.RadioButtonState.CheckedDisabled, windows.forms.VisualStyles.RadioButtonState.UncheckedDisabled)
            End If

            ' The offsets use the same integer centring as the checkbox renderer, measured for
            ' this radio-button state.
            Dim radioButtonSize As System.Drawing.Size = windows.forms.RadioButtonRenderer.GetGlyphSize(g, radioButtonState)
            Dim dx As Integer = ((r.Width - radioButtonSize.Width) \ 2)
            Dim dy As Integer = ((r.Height - radioButtonSize.Height) \ 2)

            Dim p As System.Drawing.Point = New System.Drawing.Point((r.Location.X + dx), (r.Location.Y + dy))
            windows.forms.RadioButtonRenderer.DrawRadioButton(g, p, radioButtonState)
        End Sub

    End Class

    ''' <summary>
    ''' Shows a severity as the global logger's small picture next to its description, both looked
    ''' up from a numeric aspect.
    ''' </summary>
    Public Class SeverityImageCellRenderer
        Inherits BaseRenderer

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Sub Render(g As Graphics, r As Rectangle)
            Try
                DrawBackground(g, r)
                DrawImageAndText(g, r)
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Returns the Image itself as the selector, so the image drawn comes from GetImage rather
        ''' than from an index or key into an image list.
        ''' </summary>
        Protected Overrides Function GetImageSelector() As Object
            Return Me.GetImage()
        End Function

        Protected Overrides Function GetImage() As Image
            If (Me.Aspect IsNot Nothing) Then
                ' IsNumeric accepts numeric strings too, and CInt rounds fractions to even, so an
                ' aspect of "3" or 2.5 looks up severity 3 or 2; a non-numeric or Nothing aspect
                ' draws no image.
                If (IsNumeric(Me.Aspect)) Then
                    Return clGlobalLogger.SeverityPictureSize16(CInt(Me.Aspect))
                Else
                    Return Nothing
                End If
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' A Nothing or non-numeric aspect yields an empty description; a numeric one is rounded
        ''' with CInt and passed to the global logger for its text.
        ''' </summary>
        Protected Overrides Function GetText() As String
            Dim sDescription As String = String.Empty
            If (Me.Aspect IsNot Nothing) Then
                If (IsNumeric(Me.Aspect)) Then
                    Return clGlobalLogger.SeverityString(CInt(Me.Aspect))
                Else
                    Return String.Empty
                End If
            End If
            Return sDescription
        End Function

    End Class

End Namespace
