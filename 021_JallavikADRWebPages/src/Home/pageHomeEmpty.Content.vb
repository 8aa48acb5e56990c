' The members of pageHomeEmpty that its body builder calls: the content header that
' GeneratingContentHeader's handlers fill, and the page's alerts.
Imports Navajo = Jallavik.Framework.UI.Navajo
Imports Bootstrap = Jallavik.ADR.Web.Core.Bootstrap
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Events

Namespace Home
  Partial Public MustInherit Class pageHomeEmpty

    ''' <summary>
    ''' Writes the AdminLTE content header into e.Value: the title (Header, with SubHeader beside it
    ''' in small type) and the breadcrumb trail, in the order the handlers added its links; the last
    ''' link is the active one. Returns False when there is no header to write to.
    ''' </summary>
    Protected Overridable Function OnGeneratingContentHeader(ByVal e As AdGeneratingContentHeaderCancelEventArgs(Of Navajo.Base.tagDiv)) As Boolean
      If e Is Nothing OrElse e.Value Is Nothing Then Return False

      Using oHeader As New Navajo.Base.tagDiv(e.Value, "content-header")
        Using oContainer As New Navajo.Base.tagDiv(oHeader, "container-fluid")
          Using oRow As New Navajo.Base.tagDiv(oContainer, "row mb-2")
            Using oCol As New Navajo.Base.tagDiv(oRow, "col-sm-6")
              Using oTitle As New Navajo.Base.tagH(1, oCol, "m-0 text-dark")
                oTitle.Tags.Append(If(e.Header, String.Empty), Navajo.Core.Enums.enStringContent.Dirty)
                If Not String.IsNullOrEmpty(e.SubHeader) Then
                  Using oSmall As New Navajo.Base.tagF(Navajo.Core.Enums.enFStyle.Small, oTitle)
                    oSmall.Tags.Append(e.SubHeader, Navajo.Core.Enums.enStringContent.Dirty)
                  End Using
                End If
              End Using
            End Using
            Using oCol As New Navajo.Base.tagDiv(oRow, "col-sm-6")
              Using oTrail As New Navajo.Base.tagOl(oCol, "breadcrumb float-sm-right")
                Dim iLast As Integer = e.BreadCrumbs.Count - 1
                Dim i As Integer = 0
                For Each oCrumb As KeyValuePair(Of String, System.Uri) In e.BreadCrumbs
                  Using oItem As New Navajo.Base.tagLi(oTrail, If(i = iLast, "breadcrumb-item active", "breadcrumb-item"))
                    If i = iLast OrElse oCrumb.Value Is Nothing Then
                      oItem.Tags.Append(oCrumb.Key, Navajo.Core.Enums.enStringContent.Dirty)
                    Else
                      Using oLink As New Navajo.Base.tagA(oCrumb.Value, oItem)
                        oLink.Tags.Append(oCrumb.Key, Navajo.Core.Enums.enStringContent.Dirty)
                      End Using
                    End If
                  End Using
                  i += 1
                Next
              End Using
            End Using
          End Using
        End Using
      End Using

      Return True
    End Function

    ''' <summary>
    ''' Writes the page's alerts (see <see cref="Alerts"/>) at the top of the content; True always.
    ''' </summary>
    Protected Overridable Function proAppendAlerts(ByRef tagDivContent As Navajo.Base.tagDiv) As Boolean
      If dicAlerts IsNot Nothing AndAlso dicAlerts.Count > 0 Then
        For Each oAlert As KeyValuePair(Of String, Bootstrap.Components.tagBsDivAlert) In dicAlerts
          tagDivContent.Tags.Add(oAlert.Value)
        Next
      End If
      Return True
    End Function

  End Class
End Namespace
