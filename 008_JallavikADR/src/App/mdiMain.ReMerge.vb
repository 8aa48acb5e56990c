' Re-syncs the main form's menu and status bars with the active MDI child and looks up open forms
' by type; the merge step must run again whenever the active child changes so its bars replace the
' previous child's.
Imports Jallavik.ADR.Core.UI
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Menu

Namespace App
	Partial Public Class mdiMain
		Inherits System.Windows.Forms.Form
		Implements Jallavik.Framework.AutoUpdater.Core.IAutoUpdaterBaseListener
		Implements Jallavik.Framework.UI.Menu.ISupportContextMenuClickAndOpening
		Implements IGlobalLoggerExtendedListener

		Public Sub ReMerge()
			Try
				' Reverting first clears items merged from an earlier child, so none linger when
				' no child is active.
				ToolStripManager.RevertMerge(barMain)
				ToolStripManager.RevertMerge(barStatus)
				If (ActiveMdiChild IsNot Nothing) Then
					' IndexOfKey returns -1 when a child has no control named like the main bar,
					' so that bar stays unmerged.
					Dim iMainIndex As Integer = ActiveMdiChild.Controls.IndexOfKey(barMain.Name)
					Dim iStatusIndex As Integer = ActiveMdiChild.Controls.IndexOfKey(barStatus.Name)

					If (iMainIndex >= 0) Then ToolStripManager.Merge(ActiveMdiChild.Controls(iMainIndex), barMain)
					If (iStatusIndex >= 0) Then ToolStripManager.Merge(ActiveMdiChild.Controls(iStatusIndex), barStatus)
				End If
			Catch : Finally
				' Runs whether merging succeeded or threw.
				BaseApp.Current.GlobalLogger.Clear("Indicate")
			End Try
		End Sub


		Private Function priSearchForm(Of T As Form)() As T
			Dim frmSearch As T = Nothing

			' MDI children are searched before all open forms; Nothing is returned if neither
			' holds a T.
			For Each objChild As System.Windows.Forms.Form In Me.MdiChildren
				If (TypeOf objChild Is T) Then
					frmSearch = TryCast(objChild, T)
					Exit For
				End If
			Next objChild

			If (frmSearch Is Nothing) Then
				For Each objForm As Form In Application.OpenForms
					If (TypeOf objForm Is T) Then
						frmSearch = TryCast(objForm, T)
						Exit For
					End If
				Next objForm
			End If

			Return frmSearch
		End Function

	End Class
End Namespace
