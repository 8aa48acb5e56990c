' The members of pageHomeDashboard that its content handler calls: the tiles of the document
' counts, the favourites, and the content shown when there are no documents yet.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.ADR.Web.Core.Bootstrap.Base
Imports Jallavik.ADR.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.ADR.Web.Pages.AdminLTE.Base
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Enums

Namespace Home
Partial Public Class pageHomeDashboard

    ''' <summary>
    ''' Appends one info box to the row: the document type's count in status iIndex (1 to 4, see
    ''' clDocumentCount.Stato), with its share of the type's documents as a bar. The "ALL" total
    ''' and a type with no documents in that status get no box; False then.
    ''' </summary>
    Protected Overridable Function proAppendTile(ByVal cDocumentCount As clDocumentCount, ByVal cDivRow As tagBsDivRow, ByVal iVariants As enAdCardVariants, ByVal iIndex As Integer) As Boolean
        If cDocumentCount Is Nothing OrElse cDocumentCount.Tipo = "ALL" Then Return False
        Dim iValue As Integer = cDocumentCount(iIndex)
        If iValue <= 0 Then Return False

        Using cCol As New tagBsDivRowCol({enBsColSize.col_sm_6, enBsColSize.col_md_3}, cDivRow)
            Using New tagAdDivInfoBox(iVariants, cDocumentCount.Icon, cCol, cDocumentCount.TipoDS, iValue.ToString, cDocumentCount.StatoPercentuage(iIndex))
            End Using
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Shown instead of the tiles while there are no documents: a note and a button that opens the
    ''' window to add a new item (items_Add).
    ''' </summary>
    Protected Overridable Function proAppendNoTiles(ByVal cContainer As tagBsDivContainer) As Boolean
        Using cRow As New tagBsDivRow(cContainer)
            Using cCol As New tagBsDivRowCol({enBsColSize.col_12}, cRow)
                Using cCallout As New tagDiv(cCol, "callout callout-info")
                    Using cTitle As New tagH(5, cCallout)
                        cTitle.Tags.Append(BaseApp.GetString("Nessun documento presente"), enStringContent.Dirty)
                    End Using
                    Using cText As New tagP(cCallout)
                        cText.Tags.Append(BaseApp.GetString("Non è ancora stato creato alcun documento: inizia aggiungendo un nuovo elemento."), enStringContent.Dirty)
                    End Using
                    Dim sOnClick As String = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of Object)(AddressOf items_Add, BaseApp.GetString("Aggiungi un nuovo elemento")))
                    Using cButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_primary, cCallout, String.Empty, String.Empty, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sOnClick)})
                        cButton.Tags.Append(BaseApp.GetString("Aggiungi"), enStringContent.Dirty)
                    End Using
                End Using
            End Using
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Appends the favourites: a button for each window "In evidenza" (arrFavouritesAdd), which
    ''' opens the window to add that item, and one for each archive (arrFavouritesMan), which opens
    ''' its document manager. Nothing is written when there are none; False then.
    ''' </summary>
    Protected Overridable Function proAppendFavourites(ByVal cContainer As tagBsDivContainer) As Boolean
        If (arrFavouritesAdd Is Nothing OrElse arrFavouritesAdd.Length = 0) AndAlso (arrFavouritesMan Is Nothing OrElse arrFavouritesMan.Length = 0) Then Return False

        Using cTitle As New tagH(5, cContainer, "mb-2")
            cTitle.Tags.Append(BaseApp.GetString("In evidenza"), enStringContent.Dirty)
        End Using
        Using cRow As New tagBsDivRow(cContainer)
            Using cCol As New tagBsDivRowCol({enBsColSize.col_12}, cRow, "mb-3")
                For Each cDesc As CALVIVANWindowDescription In If(arrFavouritesAdd, New CALVIVANWindowDescription() {})
                    proAppendFavourite(cCol, cDesc, AddressOf favourite_Add)
                Next
                For Each cDesc As CALVIVANWindowDescription In If(arrFavouritesMan, New CALVIVANWindowDescription() {})
                    proAppendFavourite(cCol, cDesc, AddressOf favourite_Open)
                Next
            End Using
        End Using
        Return True
    End Function

    Private Sub proAppendFavourite(ByVal cParent As tagBsDivRowCol, ByVal cDesc As CALVIVANWindowDescription, ByVal deleClick As NavigatingDelegateEventHandler(Of Object))
        Dim sOnClick As String = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of Object)(deleClick, cDesc.Description, New clDictionaryResolver From {{"Entity", cDesc.Entity}}))
        Using cButton As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_default, cParent, "mr-2 mb-2", String.Empty, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", sOnClick)})
            cButton.Tags.Append(cDesc.Description, enStringContent.Dirty)
        End Using
    End Sub

    ''' <summary>Opens the window to add the favourite's item; the page reloads when one was added.</summary>
    Private Sub favourite_Add(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object))
        If e.Parameters IsNot Nothing AndAlso e.Parameters.ContainsKey("Entity") AndAlso TypeOf (clThreadSafeCalls.MainForm) Is App.mdiMain Then
            If DirectCast(clThreadSafeCalls.MainForm, App.mdiMain).AddNewItem(String.Empty, e.Parameters("Entity")) Then
                Parent.ReloadCurrentPage()
            End If
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>Opens the document manager of the favourite's archive.</summary>
    Private Sub favourite_Open(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object))
        If e.Parameters IsNot Nothing AndAlso e.Parameters.ContainsKey("Entity") AndAlso TypeOf (clThreadSafeCalls.MainForm) Is App.mdiMain Then
            DirectCast(clThreadSafeCalls.MainForm, App.mdiMain).OpenManager(e.Parameters("Entity"))
        Else
            e.Cancel = True
        End If
    End Sub

End Class
End Namespace
