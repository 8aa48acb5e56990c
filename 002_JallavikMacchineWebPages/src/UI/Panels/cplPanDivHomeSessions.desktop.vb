' Builds a panel listing the current user's saved work sessions, one Bootstrap tab per name in the
' user's "SESSIONS" field, with the tab and pane for the machine running this code marked active.
' The constructor stores the user and engine and then calls proAppendSessionTabs, which writes the
' whole tab strip first and then one pane per session, each filled by proAppendSessionTabPanel
' from that session's "Contents" table. Each pane offers per-window buttons and one whole-session
' button. Their onclick navigates to delegate URLs bound to
' WinManager_RestorePreviousUserSessionOrContent. The parameters sName and an optional gGUID
' decide whether the handler restores one window or the whole session.
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Extensions
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Framework.Core.Time

Namespace UI.Panels

    <NAVPageAttribute("/home/dashboard/*.*:Sessions", "Visualizza le sessioni di lavoro dell'utente", "it")>
    Partial Public Class panDivHomeSessions
        Inherits tagGnDivXPanel

        ''' <summary>
        ''' The setter is protected, so the user can only be replaced from this class or a derived
        ''' one. The tab builders read it, and the click handler also reads it, falling back to
        ''' clUtente.CurrentUser when it is Nothing.
        ''' </summary>
        Public Overridable Property CurrentUser As clUtente
            Get
                Return cCurrentUser
            End Get
            Protected Set(value As clUtente)
                Me.cCurrentUser = value
            End Set
        End Property


        ''' <summary>
        ''' Always returns True. When the SESSIONS list is Nothing or empty, nothing is written to
        ''' XContent. The tab strip and the panes are built in two separate passes over the same
        ''' list, so the N-th tab and the N-th pane both receive the same session name.
        ''' </summary>
        Protected Overridable Function proAppendSessionTabs() As Boolean
            Dim aNames As List(Of String)

            aNames = CurrentUser.Campi("SESSIONS")

            If aNames IsNot Nothing AndAlso aNames.Count > 0 Then

                ' A session whose name equals this machine's name gets the active class and the
                ' "Questo computer" label. If no name matches, no tab starts active.
                Dim sThisMachine As String = System.Environment.MachineName
                Dim sClsAlign As String
                Dim sStyleLower As String

                ' The layout switches at more than three sessions. With 4 names the strip gets no
                ' bar_tabs class and a 1rem bottom margin. With 3 or fewer it gets bar_tabs and no
                ' extra style.
                sClsAlign = If(aNames.Count > 3, String.Empty, enGnUlTabAlignClass.bar_tabs.ToString)
                sStyleLower = If(aNames.Count > 3, "margin-bottom: 1rem !important", String.Empty)

                Using tabsUL As New tagBsUlNavTabs(XContent, sClsAlign, String.Empty, sStyleLower)
                    For Each sSession As String In aNames
                        Using liTab As New tagBsLiTab(tabsUL, If(sSession = sThisMachine,
                                                                 "active",
                                                                 String.Empty))
                            Using aTab As New tagBsATab(liTab, sSession)
                                If sSession = sThisMachine Then
                                    ' The session name is user data, so it goes in as Dirty
                                    ' content both in the formatted label and in the plain one.
                                    aTab.Tags.Append(BaseApp.GetStringFormat("Questo computer ('{0}')", sSession), enStringContent.Dirty)
                                Else
                                    aTab.Tags.Append(sSession, enStringContent.Dirty)
                                End If
                            End Using
                        End Using
                    Next
                End Using

                Using DivTabs As New tagBsDivTabContent(XContent)
                    For Each sSession As String In aNames
                        ' "in active" makes the pane for this machine the one visible on load,
                        ' matching the active tab set in the first pass.
                        Using divTabThis As New tagBsDivTabPanel(DivTabs,
                                                                 If(sSession = sThisMachine,
                               "in active",
                                        String.Empty), sSession)
                            proAppendSessionTabPanel(divTabThis, sSession)
                        End Using
                    Next
                End Using

            End If

            Return True

        End Function

        ''' <summary>
        ''' Returns False, and writes nothing into the pane, only when GetSession gives Nothing. It
        ''' returns True whether or not the session holds windows. The caller ignores the result.
        ''' </summary>
        Protected Overridable Function proAppendSessionTabPanel(tagDivTabPane As tagBsDivTabPanel, sSessionName As String) As Boolean
            Dim bRet As Boolean = False

            Dim sessionManager = CurrentUser.GetSession(sSessionName)

            If sessionManager IsNot Nothing Then

                ' A missing "Contents" table is handled like an empty one and leads to the
                ' no-windows message.
                Dim dtSource As DataTable = If(sessionManager.StoredSession.Tables.Contains("Contents"),
                                               sessionManager.StoredSession.Tables("Contents"),
                                               Nothing)

                If dtSource IsNot Nothing AndAlso dtSource.Rows.Count > 0 Then

                    Using paragraph As New tagP(tagDivTabPane)
                        Dim sMsg As String

                        ' Singular or plural is chosen from RestorableContentsCount, not from the
                        ' row count. A count of 1 gives "finestra", while 0 or 2 give "finestre".
                        ' The date is lower-cased to fit mid-sentence.
                        sMsg = BaseApp.GetStringFormat(
                                If(sessionManager.RestorableContentsCount = 1,
                                   "Sessione di lavoro del computer '{0}' composta da {1} finestra, salvata {2}.",
                                   "Sessione di lavoro del computer '{0}' composta da {1} finestre, salvata {2}."),
                                    sSessionName,
                                    sessionManager.RestorableContentsCount.ToString(),
                                    TimeUtils.DateDS(sessionManager.LastStore, True).ToLowerInvariant)
                        paragraph.Tags.Append(sMsg)
                    End Using

                    Using sessionTable As New Tables.tagTable(tagDivTabPane, "table table-hover")
                        Using sessionTableHead As New Tables.tagTElement(enTElement.thead, sessionTable)
                            Using trH As New Tables.tagTr(sessionTableHead)
                                Using thNum As New Tables.tagTh(trH)
                                    thNum.Tags.Append("#")
                                End Using
                                Using thSection As New Tables.tagTh(trH, String.Empty, String.Empty, "width: 100%")
                                    thSection.Tags.Append(BaseApp.GetString("Finestra"))
                                End Using
                                ' This empty header cell keeps the header at three columns,
                                ' matching the button cell in each body row.
                                Using New Tables.tagTh(trH)

                                End Using
                            End Using
                        End Using

                        Using sessionTableBody As New Tables.tagTElement(enTElement.tbody, sessionTable)
                            Dim x As Integer

                            ' x is the 1-based number shown in the first column and is incremented
                            ' after each row.
                            x = 1
                            For Each dr As DataRow In dtSource.Rows
                                Using trB As New Tables.tagTr(sessionTableBody)
                                    ' The value is assigned straight to a Guid, so every row needs
                                    ' a non-null GUID value.
                                    Dim rowGuid As Guid = dr("GUID")

                                    Using thNum As New Tables.tagTh(trB)
                                        thNum.Tags.Append(x.ToString)
                                    End Using

                                    Using tdName As New Tables.tagTd(trB, String.Empty, String.Empty, "width: 100%")
                                        ' A null Text leaves the name cell empty rather than
                                        ' printing anything.
                                        If Not dr.IsNull("Text") Then
                                            tdName.Tags.Append(dr("Text").ToString, enStringContent.Dirty)
                                        End If
                                    End Using

                                    Using tdButtons As New Tables.tagTd(trB)
                                        ' This row's URL carries both sName and gGUID, so the
                                        ' handler takes the single-content branch for just this
                                        ' window.
                                        Using buttonRestore As New tagBsButton(enButtonType.button,
                                                                                enBsButtonOptions.btn_default,
                                                                                enBsButtonSizes.xs_extrasmall,
                                                                                tdButtons,
                                                                                New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(cEngine.CreateDelegateURL(Of Object)(AddressOf WinManager_RestorePreviousUserSessionOrContent, BaseApp.GetString("Ricarica contenuto sessione di lavoro precedente"), New clDictionaryResolver From {{"sName", sSessionName}, {"gGUID", rowGuid.ToString}}))))
                                            Using New tagGnFAwesome(enSymbolsAwesome.fa_folder_open, buttonRestore)

                                            End Using

                                            buttonRestore.Tags.Append(BaseApp.GetString("Apri"))
                                        End Using
                                    End Using
                                End Using
                                x += 1
                            Next
                        End Using
                    End Using

                    ' Only sName is passed here, so the handler restores the whole session and
                    ' then reloads the page.
                    Using buttonRestore As New tagBsButton(enButtonType.button,
                                                           enBsButtonOptions.btn_default,
                                                           enBsButtonSizes.lg_large,
                                                           tagDivTabPane,
                                                           String.Empty, String.Empty, "width:100%; white-space: normal;",
                                                           New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(cEngine.CreateDelegateURL(Of Object)(AddressOf WinManager_RestorePreviousUserSessionOrContent, BaseApp.GetString("Ricarica sessione di lavoro precedente"), New clDictionaryResolver From {{"sName", sSessionName}}))))
                        Using New tagGnFAwesome(enSymbolsAwesome.fa_desktop, buttonRestore)
                        End Using

                        buttonRestore.Tags.Append(BaseApp.GetStringFormat("Ricarica sessione di lavoro precedente '{0}'", sSessionName))
                    End Using
                Else
                    ' Reached when the Contents table is missing or has no rows; shows the store
                    ' date with a warning icon.
                    Using paragraph As New tagP(tagDivTabPane)
                        Using New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle, paragraph)
                        End Using
                        paragraph.Tags.Append(BaseApp.GetStringFormat("La sessione di lavoro del computer '{0}' salvata {1} non contiene finestre.",
                                                                sSessionName,
                                                                TimeUtils.DateDS(sessionManager.LastStore, True).ToLowerInvariant))
                    End Using
                End If

                bRet = True

            End If

            Return bRet

        End Function

        ''' <summary>
        ''' Setting e.Cancel to the negated result cancels the navigation when the restore fails.
        ''' gGUID arrives as rowGuid.ToString from the button URL, so Guid.Parse gets back the same
        ''' value. Only the whole-session branch reloads the current page, and only on success.
        ''' </summary>
        Private Sub WinManager_RestorePreviousUserSessionOrContent(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object))
            Dim cWinManager As WinManager = FormManager(Of WinManager).Current
            Dim user As clUtente = If(CurrentUser Is Nothing, clUtente.CurrentUser, CurrentUser)

            If e.Parameters.ContainsKey("gGUID") Then
                Dim gGUID As Guid

                gGUID = Guid.Parse(e.Parameters("gGUID"))
                e.Cancel = Not cWinManager.RestorePreviousUserSessionContent(e.Parameters("sName"),
                                                                            user,
                                                                            gGUID)

            Else
                e.Cancel = Not cWinManager.RestorePreviousUserSession(e.Parameters("sName"),
                                                                     user)
                If Not e.Cancel Then
                    sender.ReloadCurrentPage()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Chains to the five-argument constructor with empty header and small text.
        ''' </summary>
        Public Sub New(cCurrentUserNEW As clUtente,
                       ByRef cEngineNEW As clNavajoFakeWebServer,
                       ByRef cParentTagNEW As INavajoTag)
            Me.New(cCurrentUserNEW, cEngineNEW, cParentTagNEW, String.Empty, String.Empty)
        End Sub

        Public Sub New(cCurrentUserNEW As clUtente,
                       ByRef cEngineNEW As clNavajoFakeWebServer,
                       ByRef cParentTagNEW As INavajoTag,
                       sHeaderNEW As String)
            ' Chains to the five-argument constructor with an empty small text.
            Me.New(cCurrentUserNEW, cEngineNEW, cParentTagNEW, sHeaderNEW, String.Empty)
        End Sub

        Public Sub New(cCurrentUserNEW As clUtente,
                       ByRef cEngineNEW As clNavajoFakeWebServer,
                       ByRef cParentTagNEW As INavajoTag,
                       sHeaderNEW As String,
                       sSmallNEW As String)
            ' The base is built first, then the user and engine are stored, then the tabs are
            ' built. This order matters because proAppendSessionTabs reads CurrentUser and the
            ' restore buttons use cEngine. An override of proAppendSessionTabs runs before a
            ' derived class's own constructor body.
            MyBase.New(cParentTagNEW, sHeaderNEW, sSmallNEW)

            cCurrentUser = cCurrentUserNEW
            cEngine = cEngineNEW
            proAppendSessionTabs()
        End Sub

    End Class

End Namespace
