' Specialises ucGrdDocRows for Doc and DocEsenzione, adding a check column bound to each row's
' Selezionato value. Init turns the column on and wires the get and put handlers before running
' the base initialisation. The getter reads Selezionato into the check box, the putter writes the
' box back and signals a change, and the filter hides DocEsenzione rows whose Selezionato is
' Nothing.
Imports System
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.Utility
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.ADR.Entities.Main

Namespace Helpers

    <ToolboxItem(True)> _
    Friend Class ucGrdDocEsenzioneRows
        Inherits ucGrdDocRows(Of Doc, DocEsenzione)

#Region "Methods"

        ''' <summary>
        ''' Narrows the base filter: a DocEsenzione that passes it is still dropped when Selezionato
        ''' is Nothing, while any other object keeps the base result.
        ''' </summary>
        Protected Overrides Function IModelFilterFilter(modelObject As Object) As Boolean
            Dim result As Boolean = MyBase.IModelFilterFilter(modelObject)
            If result AndAlso modelObject IsNot Nothing AndAlso TypeOf modelObject Is DocEsenzione Then
                If DirectCast(modelObject, DocEsenzione).Selezionato IsNot Nothing Then
                    result = True
                Else
                    result = False
                End If
            End If

            Return result
        End Function

#Region " Check "

        Public Overrides Function Init() As Boolean
            '
            ' Impostate visibilità check
            '
            MyBase.ColumnCheckVisible = True
            AddHandler MyBase.CheckStateGetting, AddressOf Me_CheckStateGetting
            AddHandler MyBase.CheckStatePutting, AddressOf Me_CheckStatePutting

            Return MyBase.Init()
        End Function

        Private Sub Me_CheckStateGetting(ByVal sender As System.Object, ByVal e As Jallavik.Framework.UI.List.Events.DataListViewCheckStateCancelEventArgs(Of Jallavik.ADR.Entities.Main.DocEsenzione, Jallavik.ADR.Entities.Main.adrman)) Handles MyBase.CheckStateGetting
            ' Nothing and False both map to Unchecked, and only a True Selezionato shows as
            ' Checked.
            Dim result As CheckState = CheckState.Unchecked
            If e.Current IsNot Nothing AndAlso e.Current.Selezionato Then
                result = CheckState.Checked
            End If
            e.CheckValue = result
        End Sub

        Private Sub Me_CheckStatePutting(ByVal sender As System.Object, ByVal e As Jallavik.Framework.UI.List.Events.DataListViewCheckStateCancelEventArgs(Of Jallavik.ADR.Entities.Main.DocEsenzione, Jallavik.ADR.Entities.Main.adrman)) Handles MyBase.CheckStatePutting
            If e.Current IsNot Nothing Then
                ' Any state other than Checked, including Indeterminate, stores False.
                If e.CheckValue = CheckState.Checked Then
                    e.Current.Selezionato = True
                Else
                    e.Current.Selezionato = False
                End If
                ' Raised only after a real row was updated, so a Nothing Current changes nothing
                ' and raises nothing.
                OnIsModiChanged()
            End If
        End Sub

#End Region

#End Region

#Region "Methods"

        Sub New()
        End Sub

#End Region

    End Class


End Namespace
