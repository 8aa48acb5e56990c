' Shows item–blob relation rows (relItemFraBlob) as owner-drawn tiles. Init loads image lists in
' three sizes and sets the tile geometry. It hides the headers, then loads the layout and installs
' clItemBlobTileRenderer. Sync eager-loads each relation with its fraBLOB, ordered by Ordine, then
' assigns Context. That setter binds the grid to the context's local relation collection.
' ObjectToEntityBase turns a row position or model object back into a relation and yields Nothing
' for anything else.
Imports System.ComponentModel
Imports System.Data.Entity
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.App

Namespace Core.UI.Grid

Public Class ucGrdItemBlob : Inherits ucBaseDataListView

#Region " Dichiarazioni "

    Private il24 As ImageList = Nothing
    Private il32 As ImageList = Nothing
    Private il64 As ImageList = Nothing

    ''' <summary>
    ''' Chiave di accesso al pooling di accesso ai dati
    ''' </summary>
    ''' <remarks></remarks>
    Private sConnectionKey As String

    ''' <summary>
    ''' Contesto dati (DbContext) relativo alla vista.
    ''' Contiene gli item dell'influenza relativi ad una fattispecie
    ''' </summary>
    ''' <remarks></remarks>
    Private cContext As adrman

    ''' <summary>
    ''' Flag di inizializzazione eseguita
    ''' </summary>
    ''' <remarks></remarks>
    Private boInit As Boolean = False

#End Region

#Region " Proprieta' "

    <Browsable(False),
    Localizable(False),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property ConnectionKey As String

        Get
            Return sConnectionKey
        End Get

        Set(value As String)
            sConnectionKey = value
        End Set

    End Property

    <Browsable(False),
    Localizable(False),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Shadows Property Context As adrman

        Get
            Return cContext
        End Get

        Set(value As adrman)

            If cContext IsNot value Then
                cContext = value
                ' Context is Shadows and kept in its own field, so code holding this control as
                ' its base type reads the base Context, not this one. Rebinding happens only when
                ' the reference changes.
                Call SetDataSource(If(value Is Nothing, Nothing, cContext.relItemFraBlob.Local.ToBindingList))
            End If

        End Set

    End Property


#End Region

#Region " Metodi pubblici "

    Public Shadows Function ObjectToEntityBase(iPosition As Integer) As relItemFraBLOB

        Dim eoRet As relItemFraBLOB = Nothing

        ' Out-of-range positions return Nothing; with 5 items, iPosition 5 or -1 both yield
        ' Nothing.
        If iPosition >= 0 AndAlso iPosition < Me.Items.Count Then
            ' GetModelObject returns an Object, so this call resolves to the Object overload
            ' below.
            eoRet = ObjectToEntityBase(Me.GetModelObject(iPosition))
        End If

        Return eoRet

    End Function

    Public Shadows Function ObjectToEntityBase(ByRef objOriginal As Object) As relItemFraBLOB

        Dim eoRet As relItemFraBLOB = Nothing

        Try
            ' Any object that is not a relItemFraBLOB, including Nothing, gives Nothing.
            If (objOriginal IsNot Nothing) AndAlso (TypeOf objOriginal Is relItemFraBLOB) Then
                eoRet = CType(objOriginal, relItemFraBLOB)
            End If
        Catch ex As Exception
            eoRet = Nothing
        End Try

        Return eoRet

    End Function


    Public Function Init() As Boolean

        Try

            If boInit = False Then

                ' Image list
                il24 = BaseApp.GetIconLibrary(24)
                il32 = BaseApp.GetIconLibrary(32)
                il64 = BaseApp.GetIconLibrary(64)

                Me.BaseSmallImageList = il24
                MyBase.SmallImageList = il24
                MyBase.LargeImageList = il32
                Me.CustomRendererImageList = il64

                MyBase.OwnerDraw = True

                Me.ColumnCheckVisible = False
                Me.ColumnRadioVisible = False
                Me.ColumnIconVisible = False

                Me.RowHeight = 66

                MyBase.TileSize = New Size(300, 132)
                MyBase.ShowHeaderInAllViews = False
                MyBase.HeaderStyle = ColumnHeaderStyle.None

                ' The custom renderer is installed only when the layout loads. boInit still
                ' becomes True otherwise, so a later Init call does not retry and the default
                ' renderer stays.
                If LoadLayout("RELALLEGATO.MAN", True) Then
                    Dim customRenderer As New clItemBlobTileRenderer(Me)
                    MyBase.ItemRenderer = customRenderer
                    ' Requires the layout to define at least two columns; otherwise the exception
                    ' is caught, logged, and Init returns False.
                    Me.AllColumns(1).Renderer = customRenderer
                End If

                boInit = True

            End If

        Catch ex As Exception

            ' Resetting the flag makes the next Init call redo the whole setup, image lists
            ' included.
            boInit = False
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return boInit

    End Function

#End Region


#Region "Tooling"

    Public Overloads Function Sync(ByRef cContext As adrman) As Boolean

        Dim boRet As Boolean = False

        Try
            boRet = Sync(
                cContext,
                cContext.relItemFraBlob.Include(Function(r) r.fraBLOB).Select(Function(rel) rel).OrderBy(Function(rel) rel.Ordine)
            )
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boRet = False
        End Try

        Return boRet

    End Function

    Public Overloads Function Sync(ByRef cContext As adrman, ByRef query As System.Linq.IQueryable) As Boolean

        Dim boRet As Boolean = False

        Try
            ' Loading precedes the Context assignment, so the bound list already holds the rows
            ' when the grid is bound.
            Call query.Load()
            Me.Context = cContext
            boRet = True
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boRet = False
        End Try

        Return boRet

    End Function

#End Region

End Class

End Namespace
