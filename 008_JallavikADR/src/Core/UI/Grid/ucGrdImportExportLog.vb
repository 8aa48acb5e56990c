' Shows the import/export log sessions of an adrman context in a data list view. Init sets up
' columns, icons, the empty-list message and the saved layout once. Sync first loads the sessions
' into the context's local cache and then assigns Context, whose setter binds the grid to that
' local collection. Init and Sync do not depend on each other.
Imports System.ComponentModel
Imports System.Data.Entity
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Reports
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.List

Namespace Core.UI.Grid

Public Class ucGrdImportExportLog

#Region " Dichiarazioni "

    Inherits ucDataListView(Of fraImportExportLog, adrman)

    Private boInit As Boolean = False

#End Region

#Region " Proprieta' pubbliche "

    <Browsable(False),
    EditorBrowsable(EditorBrowsableState.Never),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Context As adrman

        Get
            Return MyBase.Context
        End Get
        Set(value As adrman)
            ' Compares references, so assigning the same context again does nothing; Nothing
            ' clears the data source.
            If value IsNot MyBase.Context Then
                MyBase.Context = value
                ' Reads Context after the base setter has stored value, so it uses the new
                ' context.
                Call SetDataSource(If(value Is Nothing, Nothing, Context.fraImportExportLog.Local.ToBindingList))
            End If
        End Set

    End Property

#End Region

#Region " Metodi pubblici "

    Public Function Init() As Boolean

        If boInit = False Then

            Me.ColumnCheckVisible = True
            Me.ColumnIconVisible = False
            Me.ColumnRadioVisible = False

            MyBase.SmallImageList = BaseApp.GetIconLibrary()
            MyBase.LargeImageList = BaseApp.GetIconLibrary(24)

            Me.EmptyListMsg = BaseApp.GetString("Nessuna sessione di log registrata")

            ' boInit becomes True only if the layout loads, so a failed load lets the next Init
            ' call repeat the whole setup.
            boInit = LoadLayout("LOG.SESSIONS.MAN")

        End If

        Return boInit

    End Function


#End Region

#Region "Tooling"

    Public Overloads Function Sync(ByRef cContext As adrman) As Boolean

        Dim boRet As Boolean = False

        Try
            boRet = Sync(
                cContext,
                cContext.fraImportExportLog.OrderBy(Function(sessione) If(sessione.dtStamp = Nothing, Date.MinValue, sessione.dtStamp))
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
            ' Load runs the query and fills the local collection before the grid is bound. On
            ' failure the exception is logged, False is returned and Context is left unchanged.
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
