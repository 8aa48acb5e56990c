' Configures a list view of signs for tile display. A one-time setup assigns icon lists, sizes and
' layout, then attaches a custom tile renderer and a bound data source with an optional filter.
' Init must run before the list is shown.
Imports BrightIdeasSoftware
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons

Namespace UI

    Public Class grdCartelliDataListView
        Inherits ucDataListView

        Private il24 As ImageList = Nothing
        Private il32 As ImageList = Nothing
        Private il64 As ImageList = Nothing

        ''' <summary>
        ''' True once Init has run to the end without an exception.
        ''' </summary>
        Private boInit As Boolean = False

        Public ReadOnly Property IsInit As Boolean
            Get
                Return boInit
            End Get
        End Property

        Public Function Init(ByVal objDataSource As Object, ByVal sDataMember As String) As Boolean
            Return Me.Init(objDataSource, sDataMember, String.Empty)
        End Function

        ''' <summary>
        ''' After the first call that completes, later calls return True at once and ignore the new
        ''' arguments. boInit is set even when LoadLayout or SetDataSource report failure, and in
        ''' that case no renderer or data is attached. An exception is logged and returns False, so
        ''' a later call tries again.
        ''' </summary>
        Public Function Init(ByVal objDataSource As Object, ByVal sDataMember As String, ByVal sFilter As String) As Boolean
            Try
                If Not boInit Then
                    il24 = absIconManager.Current.Library(enIconSize.Size24x24)
                    il32 = absIconManager.Current.Library(enIconSize.Size32x32)
                    il64 = absIconManager.Current.Library(enIconSize.Size64x64)

                    Me.BaseSmallImageList = il24
                    Me.SmallImageList = il24
                    Me.LargeImageList = il32
                    ' The 64-pixel list is the one used for tile icons, and the 68-pixel tile
                    ' height leaves room for a 64-pixel image.
                    Me.CustomRendererImageList = il64
                    Me.OwnerDraw = True
                    Me.ColumnCheckVisible = False
                    Me.ColumnRadioVisible = False
                    Me.ColumnIconVisible = True
                    Me.RowHeight = 24
                    Me.TileSize = New Size(192, 68)

                    If LoadLayout("CARTELLO.MAN", True) Then
                        Me.ItemRenderer = New clCartelloTileRenderer(Me)
                        If SetDataSource(objDataSource, sDataMember) Then
                            If Not String.IsNullOrEmpty(sFilter) Then Me.BindingSourceFilter = sFilter
                        End If
                    End If

                    boInit = True
                End If
            Catch ex As Exception
                boInit = False
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return boInit

        End Function

    End Class

End Namespace
