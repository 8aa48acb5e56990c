' Shows data rows as owner-drawn rows or tiles with icons, using the layout stored under
' PERICOLO.MAN and a clPericoloTileRenderer. Init must run first: it loads the 24, 32 and 64 pixel
' icon libraries, configures the columns and sizes, loads the layout and binds the data source.
' Once Init has completed without an exception, later calls do nothing. Tooltips are built from
' each row's CI and Titolo columns.
Imports System.Data
Imports BrightIdeasSoftware
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.List

Namespace UI.Grids

  Public Class grdPericoliDataListView
    Inherits ucDataListView

    ''' <summary>
    ''' Fetched in Init: 24 pixels for small images and rows, 32 for large images, 64 for the custom
    ''' renderer.
    ''' </summary>
    Private il24 As ImageList = Nothing
    Private il32 As ImageList = Nothing
    Private il64 As ImageList = Nothing

    Private boInit As Boolean = False

    Public ReadOnly Property IsInit As Boolean
      Get
        Return boInit
      End Get
    End Property

    Public Function Init(objDataSource As Object, sDataMember As String) As Boolean
      Return Init(objDataSource, sDataMember, String.Empty)
    End Function

    Public Function Init(objDataSource As Object, sDataMember As String, sFilter As String) As Boolean
      Try
        ' Later calls neither rebind nor apply a new filter.
        If Not (boInit) Then
          il24 = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size24x24)
          il32 = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size32x32)
          il64 = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size64x64)
          Me.BaseSmallImageList = il24
          MyBase.SmallImageList = il24
          MyBase.LargeImageList = il32
          MyBase.CustomRendererImageList = il64
          MyBase.OwnerDraw = True
          MyBase.ColumnCheckVisible = False
          MyBase.ColumnRadioVisible = False
          MyBase.ColumnIconVisible = True
          Me.RowHeight = 24
          MyBase.TileSize = New Size(192, 68)
          ' The renderer and data source are set only when the layout loads, and the filter is
          ' applied only when binding succeeds and the filter is not empty.
          If MyBase.LoadLayout("PERICOLO.MAN", True) Then
            MyBase.ItemRenderer = New clPericoloTileRenderer(Me)
            If MyBase.SetDataSource(objDataSource, sDataMember) Then
              If Not String.IsNullOrEmpty(sFilter) Then
                MyBase.BindingSourceFilter = sFilter
              End If
            End If
          End If
          ' Set even when the layout or the binding returned False; only an exception leaves it
          ' False.
          boInit = True
        End If
      Catch ex As Exception
        boInit = False
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return boInit
    End Function

    Private Sub grdPericoliDataListView_CellToolTipShowing(sender As Object, e As ToolTipShowingEventArgs) Handles Me.CellToolTipShowing
      ' For DataRowView models the tooltip title is the trimmed CI value and the text is the
      ' trimmed Titolo value, with database nulls becoming empty. Any other model is left to the
      ' default handling.
      If (e IsNot Nothing) AndAlso (e.Model IsNot Nothing) AndAlso (TypeOf e.Model Is DataRowView) Then
        Dim CurrentRow As DataRow = DirectCast(e.Model, DataRowView).Row
        Dim sCodice As String = If(CurrentRow.IsNull("CI"), String.Empty, CurrentRow("CI").ToString().Trim())
        Dim sTitolo As String = If(CurrentRow.IsNull("Titolo"), String.Empty, CurrentRow("Titolo").ToString().Trim())

        e.Text = sTitolo
        e.Title = sCodice
        e.Handled = True
      Else
        e.Handled = False
      End If
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

  End Class

End Namespace
