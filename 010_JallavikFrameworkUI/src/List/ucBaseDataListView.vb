' Extends the ObjectListView DataListView so that its columns are built from rows of a shared
' TableLayout table in the application's locale DataSet, chosen by the layout name assigned to
' TableLayout. Each layout row picks a renderer, formatter or image getter through its ColumnType
' code. Subclasses supply the check-state, image and aspect delegates through the overridable pro*
' hooks, which return Nothing in this class. While a layout loads, a private handler is attached
' to LoadingLayoutEditingProperties; it maps each editable column's type name to a .NET type, and
' the result is kept per column. Data is bound through a lazily created BindingSource by
' SetDataSource, and when CustomToolTip is set a custom tooltip path replaces the standard cell
' tooltip.
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports BrightIdeasSoftware

Namespace List

''' <summary>
''' TableLayout, LoadLayout and CleanLayout share one layout state: the current layout name, the
''' column set and the per-column editing settings change together.
''' </summary>
Public Class ucBaseDataListView : Inherits BrightIdeasSoftware.DataListView
#Region " Constructors, destructors and clones "

   ''' <summary>
   ''' InitializeControl runs from the constructor, so an override in a derived class executes
   ''' before that class's own field initializers and constructor body.
   ''' </summary>
   Public Sub New()
      InitializeControl()
   End Sub

#End Region ' Constructors, destructors and clones

#Region " Protected instance declarations "

   ''' <summary>
   ''' Created on first read by SysImageListHelper, which passes this list to it.
   ''' </summary>
   Private cSysImageListHelper As Icons.System.clSysImageListHelper = Nothing

   ''' <summary>
   ''' Backing store for CustomToolTip; while it is not Nothing, cell tooltips go through
   ''' OnCellCustomToolTip instead of the base implementation.
   ''' </summary>
   Private tipCustom As ToolTip = Nothing

   ''' <summary>
   ''' Created lazily by BindingSourceInstance; SetDataSource points the list's DataSource at it.
   ''' </summary>
   Protected bsInternal As BindingSource = Nothing

#End Region ' Protected instance declarations

#Region " Protected instance methods "

   ''' <summary>
   ''' Sets the defaults for each instance: full-row single selection, grid lines, a tinted sort
   ''' column and custom selection colours. Theme colours and Italian menu labels are applied only
   ''' while BaseApp.DesignMode is False.
   ''' </summary>
   Protected Overridable Sub InitializeControl()
      Me.FullRowSelect = True
      Me.GridLines = True
      Me.HideSelection = False    ' non nasconde le selezioni quando il controllo perde il focus
      Me.MultiSelect = False

      Me.TintSortColumn = True    ' default=TRUE
      Me.UseCustomSelectionColors = True
      ' The sorted column is tinted with ControlLight.
      Me.SelectedColumnTint = System.Drawing.SystemColors.ControlLight

      ' Framework.App.BaseApp.Current is not touched in design mode.
      If (Not Framework.App.BaseApp.DesignMode) Then
         ' ...ma cosa abbiamo qui?

         If (Framework.App.BaseApp.Current.ThemeMan IsNot Nothing) Then Me.HighlightBackgroundColor = Framework.App.BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.MenuSelectionBackColor)
         ' The highlight background follows the theme only when a theme manager exists, otherwise
         ' it keeps the base default; the foreground is set to ControlText in either case within
         ' this branch.
         Me.HighlightForegroundColor = System.Drawing.SystemColors.ControlText

         ' Italian labels are used when Localisation is empty or equals "it" in any letter case;
         ' any other value keeps the library's own labels. The {0} in the grouping and sorting
         ' labels is a format placeholder filled by the library.
         If String.IsNullOrEmpty(Framework.App.BaseApp.Localisation) OrElse Framework.App.BaseApp.Localisation.ToLowerInvariant() = "it" Then
            Me.MenuLabelColumns = "Colonne"
            Me.MenuLabelGroupBy = "Raggruppa per '{0}'"
            Me.MenuLabelLockGroupingOn = "Blocca il raggruppamento per '{0}'"
            Me.MenuLabelSelectColumns = "Seleziona colonne..."
            Me.MenuLabelSortAscending = "Ordine crescente per '{0}'"
            Me.MenuLabelSortDescending = "Ordine decrescente per '{0}'"
            Me.MenuLabelTurnOffGroups = "Disattiva i gruppi"
            Me.MenuLabelUnlockGroupingOn = "Sblocca il raggruppamento per '{0}'"
            Me.MenuLabelUnsort = "Nessun ordinamento"

            ' FilterMenuBuilder labels are Shared fields, so setting them here changes the filter
            ' menu of every list in the process, not only this one.
            FilterMenuBuilder.APPLY_LABEL = "Applica filtro"
            FilterMenuBuilder.CLEAR_ALL_FILTERS_LABEL = "Rimuovi tutti i filtri"
            FilterMenuBuilder.FILTERING_LABEL = "Filtro"
            FilterMenuBuilder.SELECT_ALL_LABEL = "Seleziona tutto"
         End If
      End If
      ' Right-click opens the command menu with column selection as a submenu; the separate filter
      ' menu on right-click stays off, while filtering itself is enabled.
      Me.ShowCommandMenuOnRightClick = True
      Me.ShowFilterMenuOnRightClick = False
      Me.SelectColumnsOnRightClickBehaviour = ObjectListView.ColumnSelectBehaviour.SubMenu
      Me.UseFiltering = True

      ' ...ok
      Return
   End Sub

   ''' <summary>
   ''' When a CustomToolTip is assigned, the base tooltip handling is skipped entirely and the
   ''' custom path is used; with no CustomToolTip the library behaviour is unchanged.
   ''' </summary>
   Protected Overrides Sub OnCellToolTip(args As ToolTipShowingEventArgs)
      If (CustomToolTip IsNot Nothing) Then
         Me.OnCellCustomToolTip(args)
         Return
      End If

      MyBase.OnCellToolTip(args)
   End Sub

   ''' <summary>
   ''' Raises CellCustomToolTipShowing so a subscriber can fill args.Text, then shows that text on
   ''' the parent control through CustomToolTip. Nothing is shown when there is no subscriber, when
   ''' args is Nothing, or when the handlers leave Text empty.
   ''' </summary>
   Protected Overridable Sub OnCellCustomToolTip(args As ToolTipShowingEventArgs)
      ' ...check if anyone interested
      If Me.Events("CellCustomToolTipShowing") Is Nothing Then Return

      If (args Is Nothing) Then Return

      ' ...let's do it
      RaiseEvent CellCustomToolTipShowing(Me, args)
      ' An empty or Nothing text leaves the tooltip as it was; CustomToolTip is checked again
      ' after the handlers have run.
      If (Not String.IsNullOrEmpty(args.Text)) Then
         If (CustomToolTip IsNot Nothing) Then CustomToolTip.SetToolTip(Me.Parent, args.Text)
      End If
   End Sub

   ''' <summary>
   ''' Reads one column's editing settings from its layout row and sets IsEditable. For an editable
   ''' column it raises LoadingLayoutEditingProperties with the column name, the lower-cased type
   ''' name and the maximum length. If a handler marks the args as managed, the column's DataType is
   ''' set and the args are stored for that column in LayoutEditingPropertiesForColumn. Any failure,
   ''' such as a field missing from the row, is logged and leaves the column as built so far.
   ''' </summary>
   Protected Overridable Sub OnLoadingLayoutEditingProperties(ByRef colLayout As OLVColumn, ByRef rowLocaleLayout As DataRow)
      ' ...check if anyone interested
      Try
         ' When isEditable is null, the list's CellEditActivation mode is converted with CBool, so
         ' any nonzero mode makes the column editable.
         Dim sColumnName As String = rowLocaleLayout("ColumnName").ToString()
         ' ...check the cell Editing Properties
         Dim boIsEditable As Boolean = If(rowLocaleLayout.IsNull("isEditable"), CBool(Me.CellEditActivation), CBool(rowLocaleLayout("isEditable")))
         ' A null DataTypeName becomes "string"; any other value is trimmed and lower-cased, so "
         ' Integer? " becomes "integer?".
         Dim sDataTypeName As String = If(rowLocaleLayout.IsNull("DataTypeName"), "string", rowLocaleLayout("DataTypeName").ToString().Trim().ToLowerInvariant())
         ' A null MaxLength is passed as -1.
         Dim intMaxLength As Integer = If(rowLocaleLayout.IsNull("MaxLength"), -1, CInt(rowLocaleLayout("MaxLength")))

         ' IsEditable is assigned even when no event is raised, so a non-editable row ends with
         ' IsEditable False.
         colLayout.IsEditable = boIsEditable
         ' The event is raised only when a subscriber exists. During LoadLayout the private
         ' Me_LoadingLayoutEditingProperties handler is subscribed, so an editable column gets a
         ' type from it unless an earlier handler already managed the args. A type name that is
         ' blank after trimming raises nothing.
         If (boIsEditable AndAlso Not String.IsNullOrEmpty(sDataTypeName) AndAlso Me.Events("LoadingLayoutEditingProperties") IsNot Nothing) Then
            Dim args As New Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs(sColumnName, sDataTypeName, intMaxLength)
            RaiseEvent LoadingLayoutEditingProperties(Me, args)
            ' Args left unmanaged leave DataType untouched and store nothing for the column.
            If (args.IsManaged) Then
               colLayout.DataType = args.DataType
               Me.LayoutEditingPropertiesForColumn(colLayout) = args
            End If
         End If
      Catch ex As Exception
         Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try
   End Sub

#End Region ' Protected instance methods

#Region " Public instance properties "

   ''' <summary>
   ''' Handlers are stored in the component's Events list under the key "CellCustomToolTipShowing".
   ''' OnCellCustomToolTip tests that same key, so every place that uses it must spell it
   ''' identically. Delegate.Combine appends, so handlers run in the order they subscribed.
   ''' </summary>
   Public Custom Event CellCustomToolTipShowing As EventHandler(Of ToolTipShowingEventArgs)
      AddHandler(ByVal value As EventHandler(Of ToolTipShowingEventArgs))
         Dim dlgCurrent As EventHandler(Of ToolTipShowingEventArgs) = CType(Me.Events("CellCustomToolTipShowing"), EventHandler(Of ToolTipShowingEventArgs))
         If dlgCurrent Is Nothing Then
            Me.Events.[AddHandler]("CellCustomToolTipShowing", value)
            Return
         End If
         Me.Events("CellCustomToolTipShowing") = CType([Delegate].Combine(dlgCurrent, value), EventHandler(Of ToolTipShowingEventArgs))
      End AddHandler
      RemoveHandler(ByVal value As EventHandler(Of ToolTipShowingEventArgs))
         Dim dlgCurrent As EventHandler(Of ToolTipShowingEventArgs) = CType(Me.Events("CellCustomToolTipShowing"), EventHandler(Of ToolTipShowingEventArgs))
         If dlgCurrent Is Nothing Then
            Me.Events.[RemoveHandler]("CellCustomToolTipShowing", value)
            Return
         End If
         ' Delegate.Remove drops the last matching registration; removing the final handler stores
         ' Nothing, and the Events check then finds no subscribers.
         Me.Events("CellCustomToolTipShowing") = CType([Delegate].Remove(dlgCurrent, value), EventHandler(Of ToolTipShowingEventArgs))
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As ToolTipShowingEventArgs)
         Dim dlgCurrent As EventHandler(Of ToolTipShowingEventArgs) = CType(Me.Events("CellCustomToolTipShowing"), EventHandler(Of ToolTipShowingEventArgs))
         ' Raising with no subscribers does nothing.
         If dlgCurrent IsNot Nothing Then dlgCurrent.Invoke(sender, e)
      End RaiseEvent
   End Event

   ''' <summary>
   ''' Stored under the key "LoadingLayoutEditingProperties", which OnLoadingLayoutEditingProperties
   ''' also tests. LoadLayout adds its own handler at the start of each load, so handlers subscribed
   ''' earlier run before it and can set IsManaged to keep their own DataType.
   ''' </summary>
   Public Custom Event LoadingLayoutEditingProperties As EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs)
      AddHandler(ByVal value As EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs))
         Dim dlgCurrent As EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs) = CType(Me.Events("LoadingLayoutEditingProperties"), EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs))
         If dlgCurrent Is Nothing Then
            Me.Events.[AddHandler]("LoadingLayoutEditingProperties", value)
            Return
         End If
         Me.Events("LoadingLayoutEditingProperties") = CType([Delegate].Combine(dlgCurrent, value), EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs))
      End AddHandler
      RemoveHandler(ByVal value As EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs))
         Dim dlgCurrent As EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs) = CType(Me.Events("LoadingLayoutEditingProperties"), EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs))
         If dlgCurrent Is Nothing Then
            Me.Events.[RemoveHandler]("LoadingLayoutEditingProperties", value)
            Return
         End If
         Me.Events("LoadingLayoutEditingProperties") = CType([Delegate].Remove(dlgCurrent, value), EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs))
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs)
         Dim dlgCurrent As EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs) = CType(Me.Events("LoadingLayoutEditingProperties"), EventHandler(Of Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs))
         If dlgCurrent IsNot Nothing Then dlgCurrent.Invoke(sender, e)
      End RaiseEvent
   End Event

   ''' <summary>
   ''' Read by LoadLayout: when True, a fixed-width radio-button column is placed before the
   ''' layout's columns.
   ''' </summary>
   Private boColumnRadioVisible As Boolean = False

   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable Property ColumnRadioVisible As Boolean
      Get
         Return boColumnRadioVisible
      End Get
      Set(value As Boolean)
         boColumnRadioVisible = value
      End Set
   End Property

   ''' <summary>
   ''' Read by LoadLayout to turn CheckBoxes on and install the getter and putter from
   ''' proGetCheckStateGetterDelegate and proGetCheckStatePutterDelegate.
   ''' </summary>
   Private boColumnCheckVisible As Boolean = False

   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable Property ColumnCheckVisible As Boolean
      Get
         Return boColumnCheckVisible
      End Get
      Set(value As Boolean)
         boColumnCheckVisible = value
      End Set
   End Property

   ''' <summary>
   ''' Read by LoadLayout, together with HasValidImageList, before it asks
   ''' proGetColumnImageGetterDelegate for an image getter on type 0 and type 1 columns.
   ''' </summary>
   Private boColumnIconVisible As Boolean = False

   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable Property ColumnIconVisible As Boolean
      Get
         Return boColumnIconVisible
      End Get
      Set(value As Boolean)
         boColumnIconVisible = value
      End Set
   End Property

   ''' <summary>
   ''' Name of the layout currently loaded; empty when none is loaded or the last load failed.
   ''' </summary>
   Private sTableLayout As String = String.Empty

   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable Property TableLayout As String
      Get
         Return sTableLayout
      End Get
      Set(value As String)
         ' Outside design mode, assigning a different name loads it. An empty name clears all
         ' columns and rebuilds; any other name calls LoadLayout with the current ShowGroups, so
         ' grouping keeps its state. Assigning the current name again does nothing. In design mode
         ' the value is only stored.
         If (Not Framework.App.BaseApp.DesignMode) Then
            ' ...Load & select Layout
            If (value <> sTableLayout) Then
               If String.IsNullOrEmpty(value) Then
                  Me.CleanLayout()
                  sTableLayout = String.Empty
               Else
                  ' ...carichiamo il Layout richiesto
                  If (Me.LoadLayout(value, Me.ShowGroups)) Then
                     sTableLayout = value
                  Else
                     sTableLayout = String.Empty
                  End If
               End If
            End If
            ' ...always win
         Else
            sTableLayout = value
         End If
      End Set
   End Property

   ''' <summary>
   ''' Expects OverlayImage to be an ImageAdornment when it is set, because it is cast to one before
   ''' its Image is read.
   ''' </summary>
   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable Property Overlay As Image
      Get
         If (Me.OverlayImage IsNot Nothing) Then Return CType(Me.OverlayImage, BrightIdeasSoftware.ImageAdornment).Image

         Return Nothing
      End Get
      Set(ByVal value As Image)
         ' Setting Nothing blanks the image of the existing overlay but keeps the overlay object.
         ' Any other image replaces the overlay with a new ImageOverlay in the bottom-right
         ' corner, inset 20 on each axis, with Transparency 128.
         If (value Is Nothing) Then
            If (Me.OverlayImage IsNot Nothing) Then
               CType(Me.OverlayImage, BrightIdeasSoftware.ImageAdornment).Image = Nothing
            End If
         Else
            Dim io As BrightIdeasSoftware.ImageOverlay = New BrightIdeasSoftware.ImageOverlay
            io.Image = value
            io.Alignment = Drawing.ContentAlignment.BottomRight
            io.InsetX = 20
            io.InsetY = 20
            io.Transparency = 128
            Me.OverlayImage = io
         End If
      End Set
   End Property

   ''' <summary>
   ''' Only stored here; HasValidImageList uses it as its last fallback.
   ''' </summary>
   Private ilCustomImageList As ImageList = Nothing

   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable Property CustomRendererImageList As ImageList
      Get
         Return ilCustomImageList
      End Get
      Set(ByVal value As ImageList)
         ilCustomImageList = value
      End Set
   End Property

   ''' <summary>
   ''' Inspects only the first image list that is not Nothing, in this order: SmallImageList,
   ''' LargeImageList, BaseSmallImageList, StateImageList, GroupImageList, CustomRendererImageList.
   ''' For example, an empty SmallImageList gives False even if CustomRendererImageList holds
   ''' images, and the result is also False when no list is set.
   ''' </summary>
   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable ReadOnly Property HasValidImageList As Boolean
      Get
         Dim boHasImages As Boolean = False

         ' ...*** Inspect the list of images
         If (Me.SmallImageList IsNot Nothing) Then
            ' ...use the ImageList in .SmallImageList
            boHasImages = (Me.SmallImageList.Images.Count > 0)
         ElseIf (Me.LargeImageList IsNot Nothing) Then
            ' ...use the ImageList in .LargeImageList
            boHasImages = (Me.LargeImageList.Images.Count > 0)
         ElseIf (Me.BaseSmallImageList IsNot Nothing) Then
            ' ...use the ImageList in .BaseSmallmageList
            boHasImages = (Me.BaseSmallImageList.Images.Count > 0)
         ElseIf (Me.StateImageList IsNot Nothing) Then
            ' are we using StateImageList?
            boHasImages = (Me.StateImageList.Images.Count > 0)
         ElseIf (Me.GroupImageList IsNot Nothing) Then
            ' are we using GroupImageList?
            boHasImages = (Me.GroupImageList.Images.Count > 0)
         ElseIf (Me.CustomRendererImageList IsNot Nothing) Then
            ' are we using a custom ImageList ?
            boHasImages = (Me.CustomRendererImageList.Images.Count > 0)
         End If

         Return boHasImages
      End Get
   End Property

   ''' <summary>
   ''' Editing settings per column, filled during LoadLayout for columns whose event args were
   ''' managed; created on the first store and discarded by CleanLayout.
   ''' </summary>
   Private dicLayoutEditingPropertiesForColumn As Dictionary(Of OLVColumn, Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs) = Nothing

   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Default Public Overridable Property LayoutEditingPropertiesForColumn(ByVal colLayout As OLVColumn) As Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs
      Get
         Dim objValue As Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs = Nothing

         ' Returns Nothing for a column with no stored settings, and also when the dictionary has
         ' not been created or is empty.
         If ((dicLayoutEditingPropertiesForColumn IsNot Nothing) AndAlso dicLayoutEditingPropertiesForColumn.Count > 0) Then If (Not dicLayoutEditingPropertiesForColumn.TryGetValue(colLayout, objValue)) Then objValue = Nothing

         Return objValue
      End Get
      Protected Set(value As Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs)
         ' Storing replaces any earlier entry for the column, and storing Nothing removes it; the
         ' dictionary is created only for a pair in which both the column and the value are set.
         If (dicLayoutEditingPropertiesForColumn Is Nothing) Then
            If (colLayout IsNot Nothing AndAlso value IsNot Nothing) Then
               dicLayoutEditingPropertiesForColumn = New Dictionary(Of OLVColumn, Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs) From {{colLayout, value}}
            End If
         Else
            If dicLayoutEditingPropertiesForColumn.ContainsKey(colLayout) Then dicLayoutEditingPropertiesForColumn.Remove(colLayout)
            If (value IsNot Nothing AndAlso colLayout IsNot Nothing) Then dicLayoutEditingPropertiesForColumn.Add(colLayout, value)
         End If
      End Set
   End Property

   ''' <summary>
   ''' When False, LoadLayout ignores the WordWrap value of each layout row.
   ''' </summary>
   Private boAllowWordWrap As Boolean = False

   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable Property AllowWordWrap As Boolean
      Get
         Return boAllowWordWrap
      End Get
      Set(ByVal value As Boolean)
         boAllowWordWrap = value
      End Set
   End Property

   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable Property CustomToolTip As ToolTip
      Get
         Return tipCustom
      End Get
      Set(ByVal value As ToolTip)
         ' Assigning a tooltip switches cell tooltips to the custom path in OnCellToolTip; its Tag
         ' is reset to an empty string on each assignment.
         tipCustom = value
         If tipCustom IsNot Nothing Then tipCustom.Tag = String.Empty
      End Set
   End Property

   <Browsable(False), Localizable(False)>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable ReadOnly Property BindingSourceInstance As BindingSource
      Get
         ' Created on first read and kept for the life of the control, so SetDataSource reuses the
         ' same BindingSource across calls.
         If bsInternal Is Nothing Then bsInternal = New BindingSource

         Return bsInternal
      End Get
   End Property

#End Region ' Public instance properties

#Region " Public instance methods "

   Protected ReadOnly Property SysImageListHelper() As Icons.System.clSysImageListHelper
      Get
         ' Created on first read with this list as its argument, then reused.
         If cSysImageListHelper Is Nothing Then cSysImageListHelper = New Icons.System.clSysImageListHelper(Me)
         Return cSysImageListHelper
      End Get
   End Property

   ''' <summary>
   ''' When a binding ends in an exception, the error is logged and the selection is cleared by
   ''' setting SelectedIndex to -1; bindings that end in any other state are ignored.
   ''' </summary>
   Public Overridable Sub OnBindingCompletePrimaryKey(sender As Object, e As BindingCompleteEventArgs)
      ' ...update the appropriate information label
      If (e.BindingCompleteState = BindingCompleteState.Exception) Then
         Framework.App.BaseApp.Current.GlobalLogger.Append(e.Exception)
         Me.SelectedIndex = -1
      End If
   End Sub

   ''' <summary>
   ''' Empty overridable Format and Parse handlers for ConvertEventArgs; in this class they leave
   ''' the value unchanged.
   ''' </summary>
   Public Overridable Sub OnFormatPrimaryKey(sender As Object, e As ConvertEventArgs)
   End Sub

   Public Overridable Sub OnParsePrimaryKey(sender As Object, e As ConvertEventArgs)
   End Sub

   ''' <summary>
   ''' Default type mapping, attached only while LoadLayout runs. Names are matched exactly after
   ''' OnLoadingLayoutEditingProperties has trimmed and lower-cased them. A trailing "?" selects the
   ''' nullable type, so "decimal?" gives Decimal?, and any other name, such as "string" or "text",
   ''' falls back to String. Args already managed by an earlier handler are left as they are.
   ''' </summary>
   Private Sub Me_LoadingLayoutEditingProperties(sender As Object, e As Jallavik.Framework.UI.List.Events.DataListViewLoadingLayoutEditingPropertiesEventArgs)
      If Not e.IsManaged Then
         Select Case e.DataTypeName
            Case "datetime", "date", "time"
               e.DataType = GetType(Date)
            Case "datetime?", "date?", "time?"
               e.DataType = GetType(Date?)
            Case "boolean"
               e.DataType = GetType(Boolean)
            Case "boolean?"
               e.DataType = GetType(Boolean?)
            Case "byte"
               e.DataType = GetType(Byte)
            Case "byte?"
               e.DataType = GetType(Byte?)
            Case "short"
               e.DataType = GetType(Short)
            Case "short?"
               e.DataType = GetType(Short?)
            Case "integer"
               e.DataType = GetType(Integer)
            Case "integer?"
               e.DataType = GetType(Integer?)
            Case "single"
               e.DataType = GetType(Single)
            Case "single?"
               e.DataType = GetType(Single?)
            Case "double"
               e.DataType = GetType(Double)
            Case "double?"
               e.DataType = GetType(Double?)
            Case "decimal"
               e.DataType = GetType(Decimal)
            Case "decimal?"
               e.DataType = GetType(Decimal?)
            Case Else
               e.DataType = GetType(String)
         End Select

         ' Marking the args as managed makes OnLoadingLayoutEditingProperties apply DataType and
         ' store the args for the column.
         e.IsManaged = True
      End If
   End Sub

   ''' <summary>
   ''' Clears the layout and rebuilds the columns.
   ''' </summary>
   Public Overridable Sub CleanLayout()
      ' ...redirection
      Me.CleanLayout(True)
   End Sub

   ''' <summary>
   ''' Removes every column and all stored editing settings. The sort columns are cleared first, so
   ''' no sort setting refers to a removed column. Pass False when the caller rebuilds the columns
   ''' itself afterwards, as LoadLayout does. Errors are logged, and the rest of the cleanup is
   ''' skipped.
   ''' </summary>
   Public Overridable Sub CleanLayout(ByVal boForceRebuild As Boolean)
      Try
         ' ...caution pls
         ' eliminate tutti i riferimenti alla Sorting Column(s)
         Me.PrimarySortColumn = Nothing
         Me.SecondarySortColumn = Nothing
         ' ...elimina tutte le Column
         If (Me.AllColumns.Count > 0) Then Me.AllColumns.Clear()

         If Me.dicLayoutEditingPropertiesForColumn IsNot Nothing Then
            Me.dicLayoutEditingPropertiesForColumn.Clear()
            Me.dicLayoutEditingPropertiesForColumn = Nothing
         End If

         ' ...Rebuild delle Colonne (eliminate)
         If boForceRebuild Then Me.RebuildColumns()
      Catch ex As Exception
         Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
         Return
      End Try

      ' ...ok
      Return
   End Sub

   Public Overridable Function LoadLayout(ByVal sLayoutName As String) As Boolean
      ' Loads without grouping.
      Return Me.LoadLayout(sLayoutName, False)
   End Function

   ''' <summary>
   ''' Builds the columns for the named layout from the TableLayout rows whose CI equals the name,
   ''' in ascending ID order, and returns True on success. When the name already equals TableLayout
   ''' nothing is rebuilt, and that still counts as success. On success the name becomes the current
   ''' layout; on failure it becomes empty and the error is logged.
   ''' </summary>
   Public Overridable Function LoadLayout(ByVal sLayoutName As String, ByVal boUseGroups As Boolean) As Boolean
      Dim boAns As Boolean = False

      ' The default type handler is attached for the duration of the load and removed in Finally,
      ' so repeated loads do not stack copies of it and it is not called outside a load.
      AddHandler Me.LoadingLayoutEditingProperties, AddressOf Me_LoadingLayoutEditingProperties
      Try
         If (Me.TableLayout <> sLayoutName) Then

            ' Old columns and editing settings are dropped without a rebuild; the rebuild happens
            ' once the new columns are in place.
            Me.CleanLayout(False)

            ' ...crea la collection di Colonne
            Dim lstColumns As New System.Collections.Generic.List(Of BrightIdeasSoftware.OLVColumn)

            ' ...gestisci la presenza/assenza della Colonna Check
            If Me.ColumnCheckVisible Then
               ' Check state comes from the subclass delegates; with the flag off, both delegates
               ' are cleared so none from a previous layout remains.
               Me.CheckBoxes = True
               Me.CheckStateGetter = proGetCheckStateGetterDelegate()
               Me.CheckStatePutter = proGetCheckStatePutterDelegate()

            Else
               Me.CheckBoxes = False
               Me.CheckStateGetter = Nothing
               Me.CheckStatePutter = Nothing
            End If

            ' ...carica il Layout
            If (Me.ColumnRadioVisible) Then
               ' The radio column has an empty aspect name and is fixed at 24 pixels, because its
               ' width, minimum and maximum are equal. It cannot be grouped, sorted, filtered or
               ' hidden, and its header text is hidden although a localised text is assigned.
               Dim colR As BrightIdeasSoftware.OLVColumn = New BrightIdeasSoftware.OLVColumn(String.Empty, String.Empty)

               colR.AutoResize(ColumnHeaderAutoResizeStyle.None)
               colR.FillsFreeSpace = False
               colR.IsEditable = False
               colR.Width = 24
               colR.MaximumWidth = 24
               colR.MinimumWidth = 24
               colR.Renderer = New List.Renderer.RadioButtonCellRenderer

               colR.Text = Framework.App.BaseApp.GetString("Selezione elemento")

               colR.Groupable = False
               colR.Sortable = False
               colR.UseFiltering = False
               colR.ShowTextInHeader = False
               colR.Hideable = False

               lstColumns.Add(colR)
               ' Custom cell renderers need owner drawing, so OwnerDraw is turned on.
               Me.OwnerDraw = True
            End If

            Dim daLayout As DataTable = Framework.App.BaseApp.Current.LocaleDataSet.Tables("TableLayout")
            ' An empty table throws; the Catch below logs it and the load returns False.
            If (daLayout.Rows.Count = 0) Then Throw New Exception("La tabella TableLayout non contiene righe.")

            ' ...imposta le PRIMARY KEY del DataTable
            Dim colPK1 As DataColumn = daLayout.Columns("ID")
            Dim colPK2 As DataColumn = daLayout.Columns("CI")
            ' Single quotes in the name are doubled for the Select expression, so the name a'b
            ' becomes the filter CI = 'a''b'; a Nothing name is treated as empty.
            Dim sFilter As String = String.Format(" CI = '{0}' ", If(sLayoutName, String.Empty).Replace("'", "''"))

            ' ID and CI become the shared table's primary key on every load. IDs need to be unique
            ' only within a layout; if ID and CI pairs repeat or are null, these assignments throw
            ' and the load fails through the Catch.
            colPK1.AllowDBNull = False
            colPK1.ReadOnly = False
            colPK1.Unique = False

            colPK2.AllowDBNull = False
            colPK2.ReadOnly = False
            colPK2.Unique = False
            daLayout.PrimaryKey = {colPK1, colPK2}

            ' ...applica il filtro e ordinamento
            Dim drsResults As DataRow() = daLayout.Select(sFilter, " ID ASC ")
            ' When no rows match, the Else branch rebuilds with no columns, and this still counts
            ' as success.
            If (If(drsResults Is Nothing, 0, drsResults.Length) > 0) Then

               ' These keep state across all rows: the first image getter handed out, and the
               ' primary and secondary sort choices, which are applied only after all columns have
               ' been added.
               Dim objColImageGetter As ImageGetterDelegate = Nothing
               Dim colPrimarySortColumn As OLVColumn = Nothing
               Dim intPrimarySortOrder As SortOrder = SortOrder.None
               Dim colSecondarySortColumn As OLVColumn = Nothing
               Dim intSecondarySortOrder As SortOrder = SortOrder.None
               ' Evaluated once per load, before the row loop.
               Dim boHasValidImageList As Boolean = Me.HasValidImageList

               For Each drCurr As DataRow In drsResults
                  Dim sColName As String = drCurr("ColumnName").ToString()
                  ' Each column takes its header from ColumnText and its aspect and Name from
                  ' ColumnName.
                  Dim colLayout As OLVColumn = New OLVColumn(drCurr("ColumnText").ToString(), sColName) With {.Name = sColName}

                  ' A row named "check", in any letter case, adds no column; checkboxes come only
                  ' from ColumnCheckVisible.
                  If sColName.ToLowerInvariant() <> "check" Then
                     ' ColumnType is converted through its text, so a stored 5 or "5" both select
                     ' case 5; a null or non-numeric value throws and fails the whole load.
                     Dim intColumnTypeID As Integer = CInt(drCurr("ColumnType").ToString)
                     Dim sStateTable As String = If(drCurr.IsNull("StateTable"), String.Empty, drCurr("StateTable").ToString().Trim())
                     Dim sStateColumn As String = If(drCurr.IsNull("StateColumn"), String.Empty, drCurr("StateColumn").ToString().Trim())
                     Dim tStateTable As DataTable = Nothing

                     ' A StateTable is used only when a table of that name exists in the locale
                     ' DataSet, and an unknown name counts as no table. When a table is found but
                     ' StateColumn is empty, the column's own name is used as StateColumn.
                     If (Not String.IsNullOrEmpty(sStateTable) AndAlso Framework.App.BaseApp.Current.LocaleDataSet.Tables.Contains(sStateTable)) Then
                        ' ...retrieve La StateTable
                        tStateTable = Framework.App.BaseApp.Current.LocaleDataSet.Tables(sStateTable)
                     End If

                     ' ...check SateTable & StateColumn
                     If (String.IsNullOrEmpty(sStateColumn) AndAlso (tStateTable IsNot Nothing)) Then sStateColumn = sColName

                     ' ColumnType selects how the cell is drawn or formatted; a code with no case
                     ' here leaves the column with the library defaults.
                     Select Case intColumnTypeID
                        ' ...gestisci il Tipo della Cella
                        Case 0 '  nessun Rendering ( default Column Rendering)
                           ' Only one column per load gets an image getter through this path: once
                           ' the hook returns a getter, objColImageGetter stops later type 0 and
                           ' type 1 columns from asking again. If the hook returns Nothing, the
                           ' next eligible column asks again.
                           If (Me.ColumnIconVisible And objColImageGetter Is Nothing And boHasValidImageList) Then
                              objColImageGetter = proGetColumnImageGetterDelegate(intColumnTypeID, colLayout, sStateColumn, tStateTable)
                              colLayout.ImageGetter = objColImageGetter
                           End If

                        Case 1 ' Testo + (Icona)
                           ' The subclass is asked for the aspect getter and the string converter
                           ' only when a lookup StateTable exists and has a DS column.
                           If tStateTable IsNot Nothing Then
                              ' ...colonna di ricerca opzionale
                              If (tStateTable.Columns.Contains("DS")) Then
                                 ' ...check the AspectGetter Function
                                 proGetColumnAspectGetterDelegate(intColumnTypeID, colLayout, sStateColumn, tStateTable)

                                 ' ...determine the AspectToStringDelegate
                                 Dim actAspectToStringConverter = proGetColumnAspectToStringConverterDelegate(intColumnTypeID, colLayout, sStateColumn, tStateTable)

                                 ' A Nothing converter, as the default hook returns, leaves the
                                 ' column's own text conversion in use.
                                 colLayout.AspectToStringConverter = actAspectToStringConverter
                              End If
                           End If

                           If (Me.ColumnIconVisible And objColImageGetter Is Nothing And boHasValidImageList) Then
                              objColImageGetter = proGetColumnImageGetterDelegate(intColumnTypeID, colLayout, sStateColumn, tStateTable)
                              colLayout.ImageGetter = objColImageGetter
                           End If

                        Case 2 ' Radio Button / Check Box (per i Record in editId)
                           colLayout.Renderer = New List.Renderer.RadioButtonCellRenderer
                           colLayout.Renderer = New List.Renderer.RadioButtonCellRenderer
                           Me.OwnerDraw = True

                        Case 3 ' Check Box ( Enable/Disable per i Record in editId )
                           Dim objFalseValue As Object = If(drCurr.IsNull("FalseValue"), Nothing, drCurr("FalseValue"))
                           Dim objTrueValue As Object = If(drCurr.IsNull("TrueValue"), Nothing, drCurr("TrueValue"))
                           Dim objFalseDisabledValue As Object = If(drCurr.IsNull("FalseDisabledValue"), Nothing, drCurr("FalseDisabledValue"))
                           Dim objTrueDisabledValue As Object = If(drCurr.IsNull("TrueDisabledValue"), Nothing, drCurr("TrueDisabledValue"))
                           Dim renCheck As List.Renderer.EnableDisableCheckboxCellRenderer = Nothing

                           ' All four values give a renderer with separate disabled states; the
                           ' false and true values alone give one without them; anything else uses
                           ' the renderer's defaults. Numeric values are converted to Integer, so
                           ' a stored "1" is passed as 1.
                           If (objFalseValue IsNot Nothing) AndAlso (objTrueValue IsNot Nothing) AndAlso (objFalseDisabledValue IsNot Nothing) AndAlso (objTrueDisabledValue IsNot Nothing) Then
                              If IsNumeric(objFalseValue) Then objFalseValue = CInt(objFalseValue)
                              If IsNumeric(objTrueValue) Then objTrueValue = CInt(objTrueValue)
                              If IsNumeric(objFalseDisabledValue) Then objFalseDisabledValue = CInt(objFalseDisabledValue)
                              If IsNumeric(objTrueDisabledValue) Then objTrueDisabledValue = CInt(objTrueDisabledValue)
                              renCheck = New List.Renderer.EnableDisableCheckboxCellRenderer(objFalseValue, objTrueValue, objFalseDisabledValue, objTrueDisabledValue)
                           ElseIf (objFalseValue IsNot Nothing) AndAlso (objTrueValue IsNot Nothing) Then
                              If IsNumeric(objFalseValue) Then objFalseValue = CInt(objFalseValue)
                              If IsNumeric(objTrueValue) Then objTrueValue = CInt(objTrueValue)
                              renCheck = New List.Renderer.EnableDisableCheckboxCellRenderer(objFalseValue, objTrueValue)
                           Else
                              renCheck = New List.Renderer.EnableDisableCheckboxCellRenderer

                           End If
                           colLayout.Renderer = renCheck
                           Me.OwnerDraw = True

                        Case 4 ' Immagini ( per i Record in editId )
                           ' Image cells are excluded from sorting and grouping.
                           colLayout.Renderer = New ImageRenderer
                           colLayout.Sortable = False
                           colLayout.Groupable = False

                        Case 5 ' Integer Value ( per i Record in editId )
                           ' The bar spans the values 0 to 100. Its fill uses the theme's label
                           ' back colour when a theme manager exists, otherwise the list's
                           ' ForeColor.
                           Dim rnIntegerValue As BarRenderer = New BarRenderer(0, 100)
                           rnIntegerValue.UseStandardBar = False
                           rnIntegerValue.FrameColor = System.Drawing.Color.Gray
                           If (Framework.App.BaseApp.Current.ThemeMan IsNot Nothing) Then
                              rnIntegerValue.FillColor = Framework.App.BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.LabelBackColor)
                           Else
                              rnIntegerValue.FillColor = Me.ForeColor
                           End If
                           rnIntegerValue.GradientStartColor = System.Drawing.Color.Empty
                           colLayout.Renderer = rnIntegerValue

                        Case 6 ' Valore Autorizzazione
                           ' Maps each enValoreAutorizzazione value to its resource image; the
                           ' array alternates key and image.
                           colLayout.Renderer = New MappedImageRenderer({Framework.Users.enValoreAutorizzazione.NonApplicato, My.Resources.aut000s16, Framework.Users.enValoreAutorizzazione.Consenti, My.Resources.aut001s16, Framework.Users.enValoreAutorizzazione.Tutto, My.Resources.aut255s16})
                           Me.OwnerDraw = True

                        Case 7 ' ?
                           If (True) Then
                              ' The subclass image getter is requested for each type 7 column,
                              ' without the ColumnIconVisible and image-list checks used for types
                              ' 0 and 1.
                              Dim colImageGetter As ImageGetterDelegate = proGetColumnImageGetterDelegate(intColumnTypeID, colLayout, sStateColumn, tStateTable)
                              colLayout.ImageGetter = colImageGetter
                           End If

                        Case 8 ' Severity Image Cell Renderer
                           colLayout.Renderer = New List.Renderer.SeverityImageCellRenderer
                           Me.OwnerDraw = True

                        Case 100 ' Valuta
                           ' For type 100 the StateColumn text is used as the format string. When
                           ' it is empty the fallback "{0:#,0.000}" is used, which shows 1234.5 as
                           ' 1,234.500, with digit grouping and three decimals in the current
                           ' culture's separators.
                           Dim sCurrFmt As String = If(String.IsNullOrEmpty(sStateColumn), "{0:#,0.000}", sStateColumn)
                           Dim aspToString As AspectToStringConverterDelegate = Function(objModelValue)
                                                                                   Return String.Format(sCurrFmt, objModelValue)
                                                                                End Function

                           colLayout.TextAlign = HorizontalAlignment.Right
                           colLayout.AspectToStringConverter = aspToString

                        Case 101 ' Date Time
                           ' For type 101, TrueValue holds the date format and defaults to the
                           ' theme's date format when null; FalseValue holds the text shown for
                           ' Nothing or any non-date value and defaults to empty.
                           Dim sDtTrue As String = If(drCurr.IsNull("TrueValue"), Framework.App.BaseApp.Current.ThemeMan.ApplicationDateFormat(EasyRender.ApplicationUIElement.ucBEDate), drCurr("TrueValue").ToString.Trim())
                           Dim sDtFalse As String = If(drCurr.IsNull("FalseValue"), String.Empty, drCurr("FalseValue").ToString.Trim())
                           Dim aspToString As AspectToStringConverterDelegate = Function(objModelValue)
                                                                                   If (objModelValue Is Nothing) Then Return sDtFalse

                                                                                   If (TypeOf objModelValue Is DateTime) Then
                                                                                      Dim sTmp As DateTime = CType(objModelValue, DateTime)

                                                                                      ' An empty format falls back to the short date
                                                                                      ' pattern of the current culture.
                                                                                      If (Not String.IsNullOrEmpty(sDtTrue)) Then
                                                                                         Return sTmp.ToString(sDtTrue)
                                                                                      Else
                                                                                         Return sTmp.ToShortDateString()
                                                                                      End If
                                                                                   End If
                                                                                   Return sDtFalse
                                                                                End Function

                           colLayout.TextAlign = HorizontalAlignment.Right
                           colLayout.AspectToStringConverter = aspToString

                        ' Types 998 and 999 hand the aspect getter or the string converter
                        ' entirely to the subclass hook.
                        Case 998 ' Local AspectGetter
                           Dim actAspectGetter = proGetColumnAspectGetterDelegate(intColumnTypeID, colLayout, sStateColumn, tStateTable)
                           colLayout.AspectGetter = actAspectGetter

                        Case 999 ' Local AspectToStringConverter
                           Dim actAspectToStringConverter = proGetColumnAspectToStringConverterDelegate(intColumnTypeID, colLayout, sStateColumn, tStateTable)
                           colLayout.AspectToStringConverter = actAspectToStringConverter

                           ' ...end Blocco Select
                     End Select

                     ' ...gestisci la presenza dell'informazione
                     colLayout.Text = drCurr("ColumnText").ToString()
                     ' Header text and aspect are assigned again from the row after the
                     ' type-specific setup.
                     colLayout.AspectName = sColName

                     ' Size values are applied only when present and not blank, so an empty text
                     ' never reaches CInt; otherwise the library defaults stay.
                     If Not drCurr.IsNull("FillWeight") AndAlso Not String.IsNullOrEmpty(drCurr("FillWeight").ToString()) Then
                        colLayout.FreeSpaceProportion = CInt(drCurr("FillWeight"))
                     End If
                     If Not drCurr.IsNull("MinimumWidth") AndAlso Not String.IsNullOrEmpty(drCurr("MinimumWidth").ToString()) Then
                        colLayout.MinimumWidth = CInt(drCurr("MinimumWidth"))
                     End If
                     If Not drCurr.IsNull("Width") AndAlso Not String.IsNullOrEmpty(drCurr("Width").ToString()) Then
                        colLayout.Width = CInt(drCurr("Width"))
                     End If

                     ' ...checks DB version
                     If daLayout.Columns.Count >= 27 Then
                        ' These optional settings are read only when the layout table has at least
                        ' 27 columns; with fewer, grouping, visibility and sorting keep their
                        ' defaults and no default sort is chosen. A null value in one of these
                        ' fields also keeps the default.
                        If Not drCurr.IsNull("Groupable") Then
                           colLayout.Groupable = CBool(drCurr("Groupable"))
                        End If
                        ' GroupFormats holds the plural and singular group header formats
                        ' separated by "§", so "{0} ({1} items)§{0} (1 item)" sets both; a value
                        ' without "§" is ignored.
                        If Not drCurr.IsNull("GroupFormats") AndAlso Not String.IsNullOrEmpty(drCurr("GroupFormats").ToString()) Then
                           Dim sGroupFormats As String = drCurr("GroupFormats").ToString()
                           If sGroupFormats.Contains("§") Then
                              Dim arrGroupFormats As String() = sGroupFormats.Split({"§"c}, StringSplitOptions.None)
                              If arrGroupFormats.Length >= 1 Then
                                 colLayout.GroupWithItemCountFormat = arrGroupFormats(0)
                              End If
                              If arrGroupFormats.Length >= 2 Then
                                 colLayout.GroupWithItemCountSingularFormat = arrGroupFormats(1)
                              End If
                           End If
                        End If
                        If Not drCurr.IsNull("Hideable") Then
                           colLayout.Hideable = CBool(drCurr("Hideable"))
                        End If
                        If Not drCurr.IsNull("IsTileViewColumn") Then
                           colLayout.IsTileViewColumn = CBool(drCurr("IsTileViewColumn"))
                        End If
                        ' Unlike the other flags, a null IsVisible hides the column instead of
                        ' keeping the default.
                        colLayout.IsVisible = Not drCurr.IsNull("IsVisible") AndAlso CBool(drCurr("IsVisible"))
                        If Not drCurr.IsNull("Searchable") Then
                           colLayout.Searchable = CBool(drCurr("Searchable"))
                        End If
                        If Not drCurr.IsNull("ShowTextInHeader") Then
                           colLayout.ShowTextInHeader = CBool(drCurr("ShowTextInHeader"))
                        End If
                        If Not drCurr.IsNull("Sortable") Then
                           colLayout.Sortable = CBool(drCurr("Sortable"))
                        End If
                        If Not drCurr.IsNull("TooltipText") AndAlso Not String.IsNullOrEmpty(drCurr("TooltipText").ToString()) Then
                           colLayout.ToolTipText = drCurr("TooltipText").ToString()
                        End If
                        If Not drCurr.IsNull("UseFiltering") Then
                           colLayout.UseFiltering = CBool(drCurr("UseFiltering"))
                        End If
                        If Not drCurr.IsNull("UseInitialLetterForGroup") Then
                           colLayout.UseInitialLetterForGroup = CBool(drCurr("UseInitialLetterForGroup"))
                        End If
                        ' A row's WordWrap value applies only when AllowWordWrap is True.
                        If Not drCurr.IsNull("WordWrap") AndAlso Me.AllowWordWrap Then
                           colLayout.WordWrap = CBool(drCurr("WordWrap"))
                        End If
                        ' DefaultOrder starts with ASC or DESC and may end with 1 or 2. The first
                        ' value not ending in "2" becomes the primary sort; after that, a value
                        ' goes to the secondary sort when none is set yet or when it does not end
                        ' in "1". For example, rows "ASC1", "DESC2", "ASC" give ASC1 as primary,
                        ' DESC2 as secondary, and then the third row replaces the secondary. A
                        ' value starting with neither word leaves that sort order at None.
                        If Not drCurr.IsNull("DefaultOrder") AndAlso Not String.IsNullOrEmpty(drCurr("DefaultOrder").ToString()) Then
                           Dim sDefaultOrder As String = drCurr("DefaultOrder").ToString().ToUpperInvariant()
                           If (colPrimarySortColumn Is Nothing And Not sDefaultOrder.EndsWith("2")) Then
                              colPrimarySortColumn = colLayout
                              If sDefaultOrder.StartsWith("ASC") Then
                                 intPrimarySortOrder = SortOrder.Ascending
                              ElseIf sDefaultOrder.StartsWith("DESC") Then
                                 intPrimarySortOrder = SortOrder.Descending
                              End If
                           ElseIf (colSecondarySortColumn Is Nothing Or Not sDefaultOrder.EndsWith("1")) Then
                              colSecondarySortColumn = colLayout
                              If sDefaultOrder.StartsWith("ASC") Then
                                 intSecondarySortOrder = SortOrder.Ascending
                              ElseIf sDefaultOrder.StartsWith("DESC") Then
                                 intSecondarySortOrder = SortOrder.Descending
                              End If
                           End If
                        End If
                     End If

                     ' Editing properties are read only when the layout table has at least 33
                     ' columns; otherwise each column keeps the library's editing defaults.
                     If daLayout.Columns.Count >= 33 Then
                        Me.OnLoadingLayoutEditingProperties(colLayout, drCurr)
                     End If

                     ' Columns follow the radio column, when there is one, in ascending ID order.
                     lstColumns.Add(colLayout)
                  End If
               Next

               ' All columns are added at once; then the sort columns and grouping are applied,
               ' followed by a single RebuildColumns.
               Me.AllColumns.AddRange(lstColumns)

               ' ...gestisci la Sort iniziale
               If (colPrimarySortColumn IsNot Nothing) Then
                  Me.PrimarySortColumn = colPrimarySortColumn
                  Me.PrimarySortOrder = intPrimarySortOrder
               End If
               If (colSecondarySortColumn IsNot Nothing) Then
                  Me.SecondarySortColumn = colSecondarySortColumn
                  Me.SecondarySortOrder = intSecondarySortOrder
               End If

               If boUseGroups Then
                  Me.ShowGroups = True
               Else
                  Me.ShowGroups = False
               End If
               Me.RebuildColumns()
               ' ...end Use Layout column
            Else
               Me.RebuildColumns()
            End If
            ' ...end new Layout
         End If
         ' ...end Layout changed

         boAns = True
      Catch ex As Exception
         boAns = False
         sTableLayout = String.Empty
         Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      Finally
         ' The name is stored only on success; a failed load leaves TableLayout empty from the
         ' Catch.
         If boAns Then sTableLayout = sLayoutName
         RemoveHandler Me.LoadingLayoutEditingProperties, AddressOf Me_LoadingLayoutEditingProperties
      End Try

      ' ...ok
      Return boAns
   End Function

   ''' <summary>
   ''' Sets each OLVListItem to Checked or Unchecked, counting only items whose state changes. The
   ''' limit is the item count when checking and the number of checked objects when unchecking, and
   ''' the loop stops once that many changes are made. For example, unchecking with 2 checked
   ''' objects stops after the second change. Items that are not OLVListItem are passed over.
   ''' </summary>
   Public Overridable Sub CheckUnCheckAll(ByVal boCheck As Boolean)
      Dim intCount As Integer = If(boCheck, Me.Items.Count, If(Me.CheckedObjects Is Nothing, 0, Me.CheckedObjects.Count))
      Dim intValue As CheckState = If(boCheck, CheckState.Checked, CheckState.Unchecked)

      ' ...forcing
      If (intCount > 0) Then
         ' ...do the job
         For Each objCurr As ListViewItem In Me.Items
            If (TypeOf objCurr Is OLVListItem) Then
               Dim objI As OLVListItem = CType(objCurr, OLVListItem)

               If (objI.CheckState <> intValue) Then
                  objI.CheckState = intValue
                  intCount -= 1
               End If
            End If

            ' ...leave?
            If (intCount <= 0) Then Return
         Next
         ' ...end forcing
      End If

      Return
   End Sub

   Public Overridable Function SetDataSource(ByVal objDataSource As Object) As Boolean
      ' Binds with no data member.
      Return Me.SetDataSource(objDataSource, String.Empty)
   End Function

   ''' <summary>
   ''' Points the internal BindingSource at the data source and member, then binds the list to the
   ''' BindingSource. Passing Nothing resets instead: the list is detached first, then the
   ''' BindingSource's filter, sort, source and member are cleared. When any assignment throws, the
   ''' error is logged and False is returned.
   ''' </summary>
   Public Overridable Function SetDataSource(ByVal objDataSource As Object, ByVal sDataMember As String) As Boolean
      Dim boAns As Boolean = False

      Try
         ' ...do we have anything like a "reset"?
         If (objDataSource IsNot Nothing) Then
            Me.BindingSourceInstance.DataSource = objDataSource
            Me.BindingSourceInstance.DataMember = sDataMember
            Me.DataSource = Me.BindingSourceInstance
         Else
            Me.DataSource = Nothing
            Me.BindingSourceInstance.Filter = String.Empty
            Me.BindingSourceInstance.Sort = String.Empty
            Me.BindingSourceInstance.DataSource = Nothing
            Me.BindingSourceInstance.DataMember = String.Empty
         End If

         boAns = True
      Catch ex As Exception
         Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
         boAns = False
      End Try

      ' ...ok
      Return boAns
   End Function

#End Region ' Public instance methods

#Region " Protected abstract methods "

   ''' <summary>
   ''' Overridable hooks that supply delegates to LoadLayout; these versions return Nothing, which
   ''' leaves check state, images and aspects to the library defaults.
   ''' </summary>
   Protected Overridable Function proGetCheckStateGetterDelegate() As CheckStateGetterDelegate
      Return Nothing
   End Function

   Protected Overridable Function proGetCheckStatePutterDelegate() As CheckStatePutterDelegate
      Return Nothing
   End Function

   ''' <summary>
   ''' iTipo is the row's ColumnType and col is the column being built; sStateColumn and tStateTable
   ''' are the lookup column and table resolved for that row, and tStateTable may be Nothing.
   ''' </summary>
   Protected Overridable Function proGetColumnImageGetterDelegate(iTipo As Integer, col As OLVColumn, sStateColumn As String, tStateTable As DataTable) As ImageGetterDelegate
      ' ...define a delegate function
      Return Nothing
   End Function

   Protected Overridable Function proGetColumnAspectGetterDelegate(iTipo As Integer, col As OLVColumn, sStateColumn As String, tStateTable As DataTable) As AspectGetterDelegate
      ' ...define a delegate function
      Return Nothing
   End Function

   ''' <summary>
   ''' Requested for type 1 columns whose lookup table has a DS column, and for type 999 columns.
   ''' </summary>
   Protected Overridable Function proGetColumnAspectToStringConverterDelegate(iTipo As Integer, col As OLVColumn, sStateColumn As String, tStateTable As DataTable) As AspectToStringConverterDelegate
      ' ...define a delegate function
      Return Nothing
   End Function

#End Region ' Protected abstract methods

End Class

End Namespace
'*** version=4.26.11.0 ***
