' A list-view control showing Consulente entities from an adrman context, bound to that context's
' local cache. Callers run Init to set the 16 and 32 pixel icon lists and load the "GrdConsulenti"
' layout, then Sync to load rows and attach the context, which rebinds the list.
Imports System.ComponentModel
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities

Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.App
Imports System.Data.Entity


Namespace Core.UI.Grid

    <ToolboxItem(True)>
    Public Class ucGrdConsulenti
        Inherits Jallavik.Framework.UI.List.ucDataListView(Of Consulente, adrman)

        ''' <summary>
        ''' Set only when LoadLayout succeeds, so Init retries the layout on each call until it
        ''' returns True.
        ''' </summary>
        Private boInit As Boolean = False

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overrides Property Context As adrman
            Get
                Return MyBase.Context
            End Get
            Set(ByVal value As adrman)
                ' Assigning the same context again skips rebinding; assigning Nothing clears the
                ' data source.
                If Not value Is MyBase.Context Then
                    MyBase.Context = value
                    ' Binding to Local shows only entities already loaded, for example by Sync,
                    ' and later changes to Local appear in the list.
                    SetDataSource(If(value Is Nothing, Nothing, MyBase.Context.Consulente.Local.ToBindingList))
                End If
            End Set
        End Property


        Public Function Init() As Boolean
            If Not boInit Then
                Me.SmallImageList = Framework.UI.Icons.absIconManager.Current.Library(16)
                Me.LargeImageList = Framework.UI.Icons.absIconManager.Current.Library(32)

                boInit = Me.LoadLayout("GrdConsulenti")
            End If

            Return boInit
        End Function
        Public Function Sync(ByRef cContext As adrman) As Boolean
            Dim boRet As Boolean = False

            Try

                ' The default query loads every Consulente row.
                Dim query As IQueryable = From i In cContext.Consulente

                boRet = Sync(cContext, query)
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                boRet = False
            End Try
            Return boRet

        End Function

        Public Function Sync(ByRef cContext As adrman, ByRef query As IQueryable) As Boolean
            Dim boRet As Boolean = False

            Try
                ' Load fills the Local cache before Context is assigned, so the new binding sees
                ' the loaded rows; a failing Load is logged and leaves Context unchanged.
                query.Load()

                Context = cContext
                boRet = True
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                boRet = False
            End Try
            Return boRet
        End Function
    End Class

End Namespace
