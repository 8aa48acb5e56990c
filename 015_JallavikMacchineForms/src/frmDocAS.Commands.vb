' Supplies the document form's edit commands, a command-name lookup and the handler for finished
' file-sharing downloads. Delete asks for confirmation through the application's event manager,
' deletes the selected card and then reloads the data for the selected node. ShowProperties opens
' the tool window on a tab chosen from the current grid row. The download handler writes each
' downloaded file's bytes into the dataset's VirtualCache table, keyed by the download GUID.
#Region " Imports "

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.DataObjects
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.RTF

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Guifreaks.NavigationBar

#End Region

Partial Public Class frmDocAS
    Inherits frmDoc

#Region " Members "
#End Region

#Region " Delete "

    Public Sub Delete() Implements Framework.UI.Menu.ISupportsEdit.Delete
        If CanDelete Then
            ' Generate returns True when it has a message to show; Display then returns the user's
            ' answer, so deletion runs only after a Yes.
            If BaseApp.Current.EventMan.Generate(13171, New String() {CStr(SelectedNode.Scheda), SelectedNode.Text}) Then
                If BaseApp.Current.EventMan.Display = MsgBoxResult.Yes Then
                    Dim bDeleted As Boolean = priDeleteScheda(SelectedCard)
                    ' Reloads the data whether or not the delete succeeded, so the view matches
                    ' what is actually stored.
                    priGetDS(SelectedNode, SelectedReq, Nothing)
                    If Not bDeleted Then
                        BaseApp.Current.EventMan.Display()
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property CanShowProperties() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanShowProperties
        Get
            If Not EnableControls Then Return False
            Return (SelectedNode IsNot Nothing) And (SelectedRow IsNot Nothing)
        End Get
    End Property

    Public Sub ShowProperties() Implements Framework.UI.Menu.ISupportsEdit.ShowProperties
        If CanShowProperties Then
            ' With no current row, iRow is 0 and the properties open on tab 0.
            Dim iRow As Integer = If(grdVR.CurrentRow Is Nothing, 0, grdVR.CurrentRow.Index)
            Dim iTab As Integer
            ' Rows not listed leave iTab at its default of 0; for example, row 21 opens tab 4,
            ' while row 5 opens tab 0.
            Select Case iRow
                Case 1, 3 ' Argomento, Evento
                    iTab = 0
                Case 13 ' Evento Collegato
                    iTab = 1
                Case 7, 15 ' Azione, Conseguenza
                    iTab = 2
                Case 21 ' Motivazione
                    iTab = 4
            End Select
            ShowProperties(iTab)
        End If
    End Sub

    Public Sub ShowProperties(iSelectedTab As Integer)
        Dim oTool As IWinManagerToolWindow = ToolWindowVR
        If oTool IsNot Nothing Then
            oTool.ShowItem(iSelectedTab)
        End If
    End Sub

#End Region

#Region " Command Delegates "

    Public ReadOnly Property CommandDelegate(sCommand As String) As EventHandler(Of EventArgs) _
        Implements IWinManagerReferenceWindow.CommandDelegate

        Get
            Dim value As EventHandler(Of EventArgs) = Nothing
            ' Returns Nothing when the dictionary is missing, empty or has no entry for sCommand.
            If (dicCommandDelegate IsNot Nothing AndAlso dicCommandDelegate.Count > 0) AndAlso Not dicCommandDelegate.TryGetValue(sCommand, value) Then
                value = Nothing
            End If
            Return value
        End Get

    End Property

#End Region

#Region " File Sharing "

    Private Sub priOnDownloadCompleted(sender As Object, e As TaskCompletedEventArgs)
        Try
            ' Runs before any other step, so the traffic counter drops even when the download
            ' failed or the steps below throw.
            clFileSharingConnectionManager.Traffic.CounterDown(Me)
            clFileSharingConnectionManager.Traffic.ShowDownload(e.GUID)
            If e.ErrorException Is Nothing Then
                Dim ds As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
                ' Updates the existing cache row when one already has this GUID; otherwise builds
                ' a new row with it.
                Dim oRow As VirtualCacheRow = ds.VirtualCache.FindByGUID(e.GUID)
                If oRow Is Nothing Then
                    oRow = ds.VirtualCache.NewVirtualCacheRow()
                    oRow.GUID = e.GUID
                End If
                oRow.Oggetto = cBlob.ConvertToByte(e.LocalFile)
                ' Only a newly created row is still Detached, so each GUID is added to the table
                ' once.
                If oRow.RowState = DataRowState.Detached Then
                    ds.VirtualCache.AddVirtualCacheRow(oRow)
                End If
            Else
                BaseApp.Current.EventMan.Display()
            End If
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
        End Try
    End Sub

#End Region

End Class
