' Paged list of projects in state CRE or INU, with a count query and an item query that filter the
' same way by the current user's role. Utente users see only the project GUIDs granted by
' authorization 11174, Config_2 users only projects of the companies granted by 11274, and every
' other role sees all such projects. proMakeList turns an authorization into a quoted GUID list
' for the IN clause. GenerateTableList renders LoadedItems as a table. Only columns that
' ColumnDescription labels are shown, and ColumnStyle supplies their width.
Option Explicit On
Option Infer On

Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users

Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Namespace Home.Manager

  <NAVPage("/home/man/projects.html", "Home | Progetti", "it", "navajo.fws", True)>
  <NAVPage("/home/man/projects.html", "Home | Projects", "en", "navajo.fws", True)>
  Public Class pageManProjects
    Inherits pageManEmpty

#Region " Properties "

    ''' <summary>
    ''' Count query for the pager, filtered by role in the same way as QueryItems. When proMakeList
    ''' returns Nothing for a Utente or ResponsabileAzienda, the base class query is returned
    ''' unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property QueryCount As String
      Get
        Dim sTemp As String = MyBase.QueryCount
        Select Case clUtente.CurrentUser.Ruolo
          Case enRuoliUtente.Utente
            Dim sbList As System.Text.StringBuilder = proMakeList(11174)
            If (sbList IsNot Nothing) Then
              ' With a list of 'g1', 'g3' this gives "... AND GUID IN ('g1', 'g3')", so only those
              ' projects are counted.
              sTemp = String.Format("SELECT COUNT (Progetto.GUID) FROM Progetto WHERE (Stato = 'CRE' OR Stato = 'INU') AND GUID IN ({0}) ", sbList.ToString())
            End If

          Case enRuoliUtente.Config_2
            Dim sbList As System.Text.StringBuilder = proMakeList(11274)
            If (sbList IsNot Nothing) Then
              ' Config_2 filters on the owning company (GUIDP_Azienda) instead of the project
              ' GUID.
              sTemp = String.Format("SELECT COUNT (Progetto.GUID) FROM Progetto WHERE (Stato = 'CRE' OR Stato = 'INU') AND GUIDP_Azienda IN ({0}) ", sbList.ToString())
            End If

          Case Else
            ' Roles not listed ignore the base query and count every CRE or INU project.
            sTemp = "SELECT COUNT (Progetto.GUID) FROM Progetto WHERE Stato = 'CRE' OR Stato = 'INU' "
        End Select
        Return sTemp
      End Get
    End Property

    Public Overrides ReadOnly Property QueryItems As String
      Get
        Dim sTemp As String = MyBase.QueryItems
        Dim sOrdBy As String = " ORDER BY Statistiche.dtModifica DESC, Statistiche.dtCreazione DESC, Progetto.GUIDP_Azienda ASC, Progetto.CI ASC "
        Dim sColumns As String = " Progetto.GUID, Progetto.GUIDP_Azienda, Progetto.CI, Progetto.Stato, Progetto.dtInizio, Progetto.dtFine, Progetto.dtScadenza, Progetto.flLinea, Azienda.RagioneSociale, Statistiche.dtModifica, Statistiche.dtCreazione, Progetto.DS " &
                         "FROM Progetto INNER JOIN Statistiche ON Progetto.GUID = Statistiche.GUID INNER JOIN Azienda ON Progetto.GUIDP_Azienda = Azienda.GUID "
        ' Stays in place when a role's list is Nothing, so the item query then selects no rows,
        ' while the count query in that case keeps the base query.
        Dim sWhere As String = " 1 = 0 "

        Select Case clUtente.CurrentUser.Ruolo
          Case enRuoliUtente.Utente
            Dim sbList As System.Text.StringBuilder = proMakeList(11174)
            If (sbList IsNot Nothing) Then
              sWhere = String.Format(" (Progetto.Stato = 'CRE' OR Progetto.Stato = 'INU') AND Progetto.GUID IN ({0}) ", sbList.ToString())
            End If

          Case enRuoliUtente.Config_2
            Dim sbList As System.Text.StringBuilder = proMakeList(11274)
            If (sbList IsNot Nothing) Then
              sWhere = String.Format(" (Progetto.Stato = 'CRE' OR Progetto.Stato = 'INU') AND Progetto.GUIDP_Azienda IN ({0}) ", sbList.ToString())
            End If

          Case Else
            sWhere = " Progetto.Stato = 'CRE' OR Progetto.Stato = 'INU' "
        End Select

        ' MyBase.QueryItems acts as a format template: the ORDER BY text fills {0}, the column and
        ' FROM text fills {1} and the filter fills {2}.
        Return String.Format(sTemp, sOrdBy, sColumns, sWhere)
      End Get
    End Property

    Public Overrides ReadOnly Property TableName As String
      Get
        Return "Progetto"
      End Get
    End Property

    ''' <summary>
    ''' Both maps are built on first access and kept, so the localized labels are resolved once for
    ''' the page instance.
    ''' </summary>
    Private dicColumnDescription As Dictionary(Of String, String)
    Private dicColumnStyle As Dictionary(Of String, String)
    ''' <summary>
    ''' Columns absent from the map fall back to the base description. "CI" gives the localized
    ''' "Progetto", and "GUID" gives whatever the base returns. An empty result hides the column
    ''' from the table.
    ''' </summary>
    Default Protected Overrides ReadOnly Property ColumnDescription(sColumnName As String) As String
      Get
        Dim sTemp As String = String.Empty
        If (dicColumnDescription Is Nothing) Then
          dicColumnDescription = New Dictionary(Of String, String)() From {
            {"CI", BaseApp.GetString("Progetto")}, {"RagioneSociale", BaseApp.GetString("Azienda")}
          }
        End If

        If Not (dicColumnDescription.TryGetValue(sColumnName, sTemp)) Then
          sTemp = String.Empty
        End If

        If String.IsNullOrEmpty(sTemp) Then
          Return MyBase.ColumnDescription(sColumnName)
        Else
          Return sTemp
        End If
      End Get
    End Property

    ''' <summary>
    ''' Works like ColumnDescription: "CI" gives "width: 20%", "RagioneSociale" gives "width: 30%",
    ''' and other columns fall back to the base style.
    ''' </summary>
    Protected Overrides ReadOnly Property ColumnStyle(sColumnName As String) As String
      Get
        Dim sTemp As String = String.Empty
        If (dicColumnStyle Is Nothing) Then
          dicColumnStyle = New Dictionary(Of String, String)() From {
            {"CI", "width: 20%"}, {"RagioneSociale", "width: 30%"}
          }
        End If

        If Not (dicColumnStyle.TryGetValue(sColumnName, sTemp)) Then
          sTemp = String.Empty
        End If

        If String.IsNullOrEmpty(sTemp) Then
          Return MyBase.ColumnStyle(sColumnName)
        Else
          Return sTemp
        End If
      End Get
    End Property

#End Region

#Region "Subs & Functions"

    Public Overrides Function Init() As Boolean
      If (MyBase.Init()) Then

        Return True
      Else
        Return False
      End If
    End Function

    ''' <summary>
    ''' Attaches the content-generation handler and always reports success.
    ''' </summary>
    Protected Overrides Function proAddHandlersToEvents() As Boolean
      AddHandler Me.GeneratingContent, AddressOf pageManProjects_GeneratingContent
      Return True
    End Function

    ''' <summary>
    ''' The base output is written first, then a table: an icon column, one column per labelled data
    ''' column and an actions column with an open button per row.
    ''' </summary>
    Public Overrides Sub GenerateTableList(ByRef cParentTag As INavajoTag)

      MyBase.GenerateTableList(cParentTag)

      ' Each element goes into the one it stands in (table, head or body, row, cell).
      Using tbl As New Tables.tagTable(cParentTag, "table table-hover")
        Using tHead As New Tables.tagTElement(enTElement.thead, tbl)
          Using trHead As New Tables.tagTr(tHead)
            ' The empty header cell lines up with the icon cell that starts each body row.
            Using New Tables.tagTh(trHead)
              '-- NOP --
            End Using

            For Each cDCol As DataColumn In LoadedItems.Columns
              Dim sDesc As String = Me.ColumnDescription(cDCol.ColumnName)
              ' Header and body apply the same non-empty description test, so body cells stay
              ' aligned with the header cells.
              If Not (String.IsNullOrEmpty(sDesc)) Then
                Using th As New Tables.tagTh(trHead, String.Empty, String.Empty, Me.ColumnStyle(cDCol.ColumnName))
                  th.Tags.Append(sDesc)
                End Using
              End If
            Next

            Using th As New Tables.tagTh(trHead)
              th.Tags.Append(BaseApp.GetString("Azioni"))
            End Using
          End Using
        End Using

        Using tBody As New Tables.tagTElement(enTElement.tbody, tbl)
          For Each cDRow As DataRow In LoadedItems.Rows
            '-- Generate row gui --
            Dim sImageIndex As String = Me.Parent.Resources.WriteIconIndex(Framework.UI.Icons.absIconManager.Current.GetIconIndexFromLibraryForRow(cDRow), Framework.UI.Icons.enIconSize.Size32x32)
            ' Counts displayed columns only. If only CI and RagioneSociale were labelled, CI
            ' becomes the row header (th) and RagioneSociale a normal cell, whatever their
            ' positions in the table.
            Dim iColumnCounter As Integer = 0
            Using tr As New Tables.tagTr(tBody)
              Using thIcon As New Tables.tagTh(tr)
                If Not (String.IsNullOrEmpty(sImageIndex)) Then
                  Using New tagImg(sImageIndex, String.Empty, thIcon)
                  End Using
                End If
              End Using

              For Each cDCol As DataColumn In LoadedItems.Columns
                Dim sDesc As String = Me.ColumnDescription(cDCol.ColumnName)
                If Not (String.IsNullOrEmpty(sDesc)) Then
                  Dim sStyle As String = Me.ColumnStyle(cDCol.ColumnName)
                  Dim oVal As Object = Nothing
                  If (iColumnCounter = 0) Then
                    Using th As New Tables.tagTh(tr, String.Empty, String.Empty, sStyle)
                      If Not (cDRow.IsNull(cDCol)) Then
                        th.Tags.Append(cDRow(cDCol).ToString(), enStringContent.Dirty)
                      End If
                    End Using

                  Else
                    Using td As New Tables.tagTd(tr, String.Empty, String.Empty, sStyle)
                      If Not (cDRow.IsNull(cDCol)) Then
                        oVal = cDRow(cDCol)
                        ' Date values use the application's grid date format. Other values are
                        ' written with ToString, and nulls leave the cell empty.
                        If (TypeOf (oVal) Is Date) Then
                          td.Tags.Append(BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(oVal, Framework.UI.EasyRender.ApplicationUIElement.Grid))
                        Else
                          td.Tags.Append(cDRow(cDCol).ToString(), enStringContent.Dirty)
                        End If
                      End If
                    End Using
                  End If

                  ' Incremented only for shown columns, so hidden ones do not shift which cell
                  ' becomes the row header.
                  iColumnCounter += 1
                End If
              Next


              Using td As New Tables.tagTd(tr)
                ' The delegate URL captures this iteration's cDRow, so each button opens its own
                ' row through proOpenItem.
                Using btn As New Macchine.Web.Core.Bootstrap.Base.tagBsButton(enButtonType.button, Macchine.Web.Core.Bootstrap.Core.Enums.enBsButtonOptions.btn_primary, Macchine.Web.Core.Bootstrap.Core.Enums.enBsButtonSizes.xs_extrasmall, td, Me.Parent.CreateDelegateURL(Sub(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object)) Me.proOpenItem(cDRow), BaseApp.GetString("Apre l'elemento")))
                  Using New Gentelella.Base.tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_file_text_o, btn)
                  End Using
                  btn.Tags.Append(BaseApp.GetString("Apri"))
                End Using
              End Using
            End Using
          Next cDRow
        End Using
      End Using
    End Sub

    ''' <summary>
    ''' Restituisce la stringa da utilizzare nella query per filtrare con le autorizzaioni (solo i GUID)
    ''' </summary>
    Protected Overridable Function proMakeList(iAutID As Integer) As System.Text.StringBuilder
      ' Returns Nothing when the authorization is missing, is Nessuno, holds no GUIDs, or
      ' grants LetturaScrittura to none of them. Entries with lesser rights are skipped. Example:
      ' {g1: LetturaScrittura, g2: other, g3: LetturaScrittura} gives 'g1', 'g3'.
      Dim sbRes As System.Text.StringBuilder = Nothing
      Dim clAutorizzazione As clAutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(iAutID)
      Dim dAut As Dictionary(Of Guid, enValoreAutorizzazione)
      ' A missing authorization or one valued NonApplicato yields Nothing, which the queries treat
      ' as no list.
      If (clAutorizzazione IsNot Nothing AndAlso clAutorizzazione.Valore <> enValoreAutorizzazione.NonApplicato) Then
        dAut = clAutorizzazione.GetGUIDDictionary()
        If (dAut IsNot Nothing AndAlso dAut.Count > 0) Then
          For Each cValue In dAut
            ' Only GUIDs valued Consenti are included, each quoted and joined with ", ".
            If (cValue.Value = enValoreAutorizzazione.Consenti) Then
              If (sbRes Is Nothing) Then
                sbRes = New System.Text.StringBuilder(String.Format("'{0}'", cValue.Key.ToString()))
              Else
                sbRes.AppendFormat(", '{0}'", cValue.Key.ToString())
              End If
            End If
          Next
        End If
      End If
      ' Nothing when no GUID qualified, never an empty builder.
      Return sbRes
    End Function

#End Region


  End Class

End Namespace
