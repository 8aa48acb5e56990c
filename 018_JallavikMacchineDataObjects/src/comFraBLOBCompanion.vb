' Keeps fraBLOB deletions from leaving other tables pointing at a removed BLOB. The data-object
' framework asks this companion for hook delegates, and only the before-update hook is ever
' supplied. Its Order value gives before-hooks a low number and all others a high one. During an
' update, each deleted fraBLOB row's original GUID is used to load the rows that reference it from
' four tables into a scratch dataset. A handler registered on the factory as "BeforeDeletefraBLOB"
' may then veto, and either those references are nulled and saved or the deletion is undone, with
' errors written to the global logger instead of thrown.
#Region " Imports "

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces


#End Region

#Region ":: CLASSE doFraBLOB"

''' <summary>
''' The attribute ties this companion to the doFraBLOB data object by name.
''' </summary>
<DataObjectCompanion("DataObjects.doFraBLOB")> _
Public Class comFraBLOBCompanion
    Implements IDataObjectCompanion


#Region " Shared/Events/Delegates "

#Region " Events "

#End Region

#Region " Delegates "

    Public ReadOnly Property BeforeFillDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeFillDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BeforeUpdateDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeUpdateDelegate
        Get
            ' A missing or canceled command gets no hook, so BeforeUpdate is never run for it.
            If command IsNot Nothing AndAlso command.Canceled = False Then
                Return New DataObjectEventHandler(Of DataObjectEventArgs)(AddressOf BeforeUpdate)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property BeforeExecuteDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeExecuteDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterFillDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterFillDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterUpdateDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterUpdateDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterExecuteDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterExecuteDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property [Order](ByVal sDelegateName As String) As Byte Implements Interfaces.IDataObjectCompanion.Order
        Get
            ' The comparison ignores case, so "BeforeUpdate" or "BEFOREFILL" yield 2 while
            ' "AfterUpdate" yields 253.
            If sDelegateName.ToLowerInvariant.StartsWith("before") Then
                Return 2
            Else
                Return 253
            End If
        End Get
    End Property

#End Region

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

#End Region

#Region " Public "

#Region " Costanti "


#End Region


#End Region

#Region " Events with Companion "


#End Region

#Region " M E T O D I   D E L   C O M P A N I O N "

    Public Sub BeforeUpdate(ByVal sender As IDataObject, ByVal e As DataObjectEventArgs)
        Try
            ' Without a registered BeforeDeletefraBLOB handler nothing is checked, and deletions
            ' go through with their child references untouched.
            If sender Is Nothing OrElse _
               sender.FactoryParent Is Nothing OrElse _
               sender.FactoryParent.Events("BeforeDeletefraBLOB") Is Nothing Then
                Exit Sub
            End If

            Dim del As DataObjectEventHandler(Of DataObjectEventArgs) = CType(sender.FactoryParent.Events("BeforeDeletefraBLOB"), DataObjectEventHandler(Of DataObjectEventArgs))
            Dim dtmp As cemfuDataSet.fraBLOBRow
            ' Only rows in the Deleted state are visited, so added or modified fraBLOB rows pass
            ' through unchanged. If e.Source is not a cemfuDataSet the cast throws, and the whole
            ' hook ends in the logger.
            For Each dtmp In DirectCast(e.Source, cemfuDataSet).fraBLOB.Select(String.Empty, String.Empty, DataViewRowState.Deleted)
                ' A deleted row's current values cannot be read, so the key is taken from the
                ' Original version.
                Dim gGUID As Guid = CType(dtmp("GUID", DataRowVersion.Original), Guid)
                ' A fresh dataset for each deleted row limits each handler call to that one BLOB's
                ' children.
                Dim dsTMP As New cemfuDataSet
                ' Zero children leaves nothing to clear or ask about, and the -1 returned on a
                ' load failure is skipped the same way.
                If proLoadChildren(gGUID, dsTMP) > 0 Then
                    Dim args As DataObjectEventArgs = New DataObjectEventArgs(dsTMP, e.Command, sender.Table)
                    del(sender, args)
                    ' Canceling runs RejectChanges, which restores the deleted fraBLOB row, so its
                    ' delete drops out of this update and the children keep pointing at it.
                    If args.Cancel = False Then
                        proUpdateChildren(dsTMP)
                    Else
                        dtmp.RejectChanges()
                    End If
                End If
            Next

        Catch ex As Exception
            ' Any exception ends the loop, and rows handled before it keep their outcome.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the total number of rows filled from the four tables that reference gGUID; for
    ''' example, 2 Azienda rows plus 1 norCartello row gives 3. Any exception returns -1, even if
    ''' some tables were already filled.
    ''' </summary>
    Protected Function proLoadChildren(ByVal gGUID As Guid, ByVal dsTMP As cemfuDataSet) As Integer
        Dim iOut As Integer = 0

        Try
            Using ta As New AziendaTableAdapter
                iOut = ta.FillByBLOBGUID(dsTMP.Azienda, gGUID)
            End Using
            Using ta As New docFTEsternoTableAdapter
                iOut += ta.FillByBLOBGUID(dsTMP.docFTEsterno, gGUID)
            End Using
            Using ta As New SocietaTableAdapter
                iOut += ta.FillByBLOBGUID(dsTMP.Societa, gGUID)
            End Using
            Using ta As New norCartelloTableAdapter
                iOut += ta.FillByBLOBGUID(dsTMP.norCartello, gGUID)
            End Using


        Catch ex As Exception
            iOut = -1
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return iOut
    End Function

    ''' <summary>
    ''' Clears the BLOB reference on every loaded child row and saves each table in turn. It returns
    ''' False if any step throws; tables saved before the failure stay saved, and later ones are not
    ''' written.
    ''' </summary>
    Protected Function proUpdateChildren(ByVal dsTMP As cemfuDataSet) As Boolean
        Dim blnOut As Boolean = True

        Try
            For Each era As cemfuDataSet.AziendaRow In dsTMP.Azienda.Rows
                ' resetto il GUID al fine di effettuare il delete
                era.SetGUIDF_fraBlobNull()
            Next

            Using ta As New AziendaTableAdapter
                ' ModifiedCurrent picks exactly the rows just nulled, because they were freshly
                ' filled and carry no other changes.
                ta.Update(dsTMP.Azienda.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
            End Using

            For Each era As cemfuDataSet.docFTEsternoRow In dsTMP.docFTEsterno.Rows
                ' resetto il GUID al fine di effettuare il delete
                era.SetGUIDF_fraBLOBNull()
            Next
            Using ta As New docFTEsternoTableAdapter
                ' Each table is saved right after its own rows are nulled, so the order of saves
                ' follows the order of tables here.
                ta.Update(dsTMP.docFTEsterno.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
            End Using

            For Each era As cemfuDataSet.SocietaRow In dsTMP.Societa.Rows
                ' resetto il GUID al fine di effettuare il delete
                era.SetGUIDF_fraBlobNull()
            Next
            Using ta As New SocietaTableAdapter
                ta.Update(dsTMP.Societa.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
            End Using

            For Each era As cemfuDataSet.norCartelloRow In dsTMP.norCartello.Rows
                ' resetto il GUID al fine di effettuare il delete
                era.SetGUIDF_fraBlobNull()
            Next
            Using ta As New norCartelloTableAdapter
                ta.Update(dsTMP.norCartello.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
            End Using


        Catch ex As Exception
            blnOut = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        ' BeforeUpdate does not read this result, so a failed save shows only in the log.
        Return blnOut
    End Function

#End Region

End Class
#End Region
