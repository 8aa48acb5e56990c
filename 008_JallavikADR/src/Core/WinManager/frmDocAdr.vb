' Generic document form that sets its description from the current entity when that entity
' implements IDocumentEntity, and empties the "Indicate" and "Indicate.HTML" logger channels
' whenever the form closes or loses activation. The description is the document's CI, or a
' placeholder if it is missing. An uppercased localization code in parentheses is appended only
' when the form has no ObjectParent.
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Core.WinManager

  Public Class frmDocAdr(Of TEntityBase As EntityBase, TContext As System.Data.Entity.DbContext)
    Inherits Jallavik.Framework.UI.FormManager.Forms.frmDoc(Of TEntityBase, TContext)

    Protected Overridable Sub proSetDescription()
      If (Not Me.Current Is Nothing) AndAlso (TypeOf Me.Current Is IDocumentEntity) Then
        Dim cCurrent As IDocumentEntity = CType(Me.Current, IDocumentEntity)
        Dim sCI As String = "<senzanome>"
        Dim sLoca As String = String.Empty
        ' With no Doc, sLoca stays empty, so the description is just the placeholder.
        If (Not cCurrent.Doc Is Nothing) Then
          sCI = If(String.IsNullOrEmpty(cCurrent.Doc.CI), sCI, cCurrent.Doc.CI)
          ' A child form omits the localization suffix. For example, CI "A1" with localization
          ' "en" gives "A1 (EN)" when there is no parent, and just "A1" when there is one.
          If (String.IsNullOrEmpty(Me.Parameters.ObjectParent)) Then
            ' An empty localization falls back to "IT".
            sLoca = If(String.IsNullOrEmpty(cCurrent.Localizzazione), "IT", cCurrent.Localizzazione.ToUpperInvariant())
          Else
            sLoca = String.Empty
          End If
        End If
        If (Not String.IsNullOrEmpty(sLoca)) Then
          Me.Parameters.Description = String.Format("{0} ({1})", sCI, sLoca)
        Else
          Me.Parameters.Description = sCI
        End If
      End If
    End Sub

    Private Sub frmDocAdr_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
      Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Clear("Indicate")
      Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Clear("Indicate.HTML")
    End Sub

    ''' <summary>
    ''' Clearing on deactivation as well as on close keeps the channels empty while another form is
    ''' active.
    ''' </summary>
    Private Sub frmDocAdr_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
      Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Clear("Indicate")
      Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Clear("Indicate.HTML")
    End Sub

  End Class

End Namespace
