' Generic form that builds a status drop-down from a locale table and keeps it in step with the
' current entity's state. proGetStatusButton adds one menu item per table row, then a separator
' and an item that clears the state. Each click sets IStateEntity.Stato, refreshes the button and
' title icon through proViewStatus, then raises OnIsModiChanged. The two logger channels are
' emptied only when the form closes.
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Core.WinManager

  Public Class frmProAdr(Of TEntityBase As EntityBase, TContext As System.Data.Entity.DbContext)
    Inherits Jallavik.Framework.UI.FormManager.Forms.frmPro(Of TEntityBase, TContext)

    Protected Overridable Function proGetStatusButton(ByVal sTableName As String) As System.Windows.Forms.ToolStripItem
      Dim cTSButton As System.Windows.Forms.ToolStripDropDownButton = Nothing
      Try
        ' When the table is absent, the function returns Nothing and no button is built.
        If (Jallavik.Framework.App.BaseApp.Current.LocaleDataSet.Tables.Contains(sTableName)) Then
          Dim cCItems As List(Of System.Windows.Forms.ToolStripItem) = Nothing
          Dim cTable As DataTable = Jallavik.Framework.App.BaseApp.Current.LocaleDataSet.Tables(sTableName)
          cTSButton = New System.Windows.Forms.ToolStripDropDownButton(Jallavik.Framework.App.BaseApp.GetString("Nessuno stato"))
          cTSButton.Name = "buStatus"
          ' Each row needs "CI" and "DS" columns; if either is missing, the exception is caught
          ' below and Nothing is returned.
          For Each cRow As DataRow In cTable.Rows
            Dim sCI As String = cRow("CI").ToString
            Dim sDS As String = cRow("DS").ToString
            ' For CI "A", the icon resource is "StatoA" and the menu item is named "mnuStatusA".
            Dim cImage As System.Drawing.Image = Jallavik.Framework.UI.Icons.absIconManager.Current.GetSingleResourceImage(String.Format("Stato{0}", sCI), Jallavik.Framework.UI.Icons.enIconSize.Size16x16, False)
            Dim cTSItem As New System.Windows.Forms.ToolStripMenuItem(sDS, cImage,
              Sub(sender As Object, e As System.EventArgs)
                ' The state changes only if OnExecuteUICommand returns True for the button name
                ' and the row's CI. Otherwise the click has no effect.
                If (Not Me.Current Is Nothing) AndAlso (TypeOf Me.Current Is IStateEntity) AndAlso Me.OnExecuteUICommand(sender, cTSButton.Name, sCI) Then
                  CType(Me.Current, IStateEntity).Stato = sCI
                  Me.proViewStatus(cTSButton)
                  Me.OnIsModiChanged()
                End If
              End Sub, String.Format("mnuStatus{0}", sCI))
            ' The Tag keeps the CI so callers can map an item back to its state.
            cTSItem.Tag = sCI
            If (cCItems Is Nothing) Then
              cCItems = New List(Of System.Windows.Forms.ToolStripItem)({cTSItem})
            Else
              cCItems.Add(cTSItem)
            End If
          Next
          ' An empty table leaves cCItems as Nothing, so the button is returned without any
          ' drop-down items.
          If (Not cCItems Is Nothing) Then
            Dim cTSItem As New System.Windows.Forms.ToolStripMenuItem(Jallavik.Framework.App.BaseApp.GetString("Nessuno stato"), Nothing,
              Sub(sender As Object, e As System.EventArgs)
                ' The command receives String.Empty, but the state is set to Nothing.
                If (Not Me.Current Is Nothing) AndAlso (TypeOf Me.Current Is IStateEntity) AndAlso Me.OnExecuteUICommand(sender, cTSButton.Name, String.Empty) Then
                  CType(Me.Current, IStateEntity).Stato = Nothing
                  Me.proViewStatus(cTSButton)
                  Me.OnIsModiChanged()
                End If
              End Sub, "mnuStatusNULL")
            cCItems.AddRange({New System.Windows.Forms.ToolStripSeparator With {.Name = "sepStatus"}, cTSItem})
            cTSButton.DropDownItems.AddRange(cCItems.ToArray())
          End If
        End If
      Catch ex As Exception
        Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        ' Any failure discards a partly built button rather than returning it.
        cTSButton = Nothing
      End Try
      Return cTSButton
    End Function

    Protected Overridable Sub proViewStatus(ByVal cItem As System.Windows.Forms.ToolStripItem)
      If (Not cItem Is Nothing) AndAlso (Not Me.Current Is Nothing) AndAlso (TypeOf Me.Current Is IStateEntity) Then
        Dim cCurrent As IStateEntity = CType(Me.Current, IStateEntity)
        Dim cImage As System.Drawing.Image = Nothing
        Dim sCI As String = cCurrent.Stato

        ' A null or empty state shows no image and the "Nessuno stato" text.
        If (Not String.IsNullOrEmpty(sCI)) Then
          cImage = Jallavik.Framework.UI.Icons.absIconManager.Current.GetSingleResourceImage(String.Format("Stato{0}", sCI), Jallavik.Framework.UI.Icons.enIconSize.Size16x16, False)
          cItem.Image = cImage
          ' The button text comes from the entity's GetStatus, not from the table's DS column.
          cItem.Text = Jallavik.Framework.App.BaseApp.GetString(Me.Current.GetStatus())
        Else
          cItem.Image = Nothing
          cItem.Text = Jallavik.Framework.App.BaseApp.GetString("Nessuno stato")
        End If

        ' The title panel icon is refreshed in both branches.
        Me.panTitolo.PanelIconIndex = Me.Current.GetIconIndex()
      End If
    End Sub

    Private Sub frmProAdr_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
      Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Clear("Indicate")
      Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Clear("Indicate.HTML")
    End Sub

  End Class

End Namespace
