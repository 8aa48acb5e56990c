' Adds a shared confirmation dialog to each search page built on pageSearchEmpty. Init registers a
' handler on GeneratingModals once the base page has initialised. That handler builds the
' Bootstrap modal markup and a script for it. The script fills in the prompt from the
' data-paraquery, data-paraaction and data-paraname attributes of whichever button opened the
' dialog. On confirmation it navigates to manage.html with that action and name, which
' pageSearchManage.Init then carries out. The ids confirmActionModal, confirmActionModalPrompt and
' actionOk are shared between the markup and the script, so they must change together.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap.Javascript

Namespace Home.Search

#Region " Page "

    ''' <summary> Pagina generale per la ricerca
    ''' </summary>
    Public MustInherit Class pageSearchEmpty
        Inherits pageHomeEmpty

#Region " Constructors "

        Protected Sub New()
            MyBase.New
            ' 
        End Sub

#End Region

#Region " Methods "

        Public Overrides Function Init() As Boolean
            ' The modal handler is attached only after the base Init succeeds, and a False from
            ' the base is passed on unchanged. Subclasses such as pageSearchManage and
            ' pageSearchResults get the dialog by calling MyBase.Init.
            If MyBase.Init Then
                ' 
                AddHandler Me.GeneratingModals, AddressOf pageSearchEmpty_GeneratingModalDialog
                '
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary> Generazione della finestra modale </summary>
        Private Sub pageSearchEmpty_GeneratingModalDialog(sender As Object, e As CancelEventArgs(Of tagDiv))
            ' e.Value is the container that receives the modal; nothing is built when the event is
            ' already cancelled or the container is Nothing.
            Dim divModals As tagDiv = e.Value
            '
            If (Not e.Cancel) AndAlso (divModals IsNot Nothing) Then
                ' <!-- MODAL DIALOG - CONFERMA OPERAZIONE --> 
                Using modalDialogConfirm As New tagBsDivModal(divModals, String.Empty, "confirmActionModal")
                    ' 
                    ' Intestazione
                    ' 
                    Using New tagBsButtonClose(modalDialogConfirm.Header)
                        ' 
                    End Using
                    modalDialogConfirm.HeaderH4.Tags.Append(BaseApp.GetString("Conferma operazione"))
                    ' 
                    ' Richiesta
                    ' 
                    Using ctrlPrompt As New tagP(modalDialogConfirm.Body, String.Empty, "confirmActionModalPrompt")
                        ' The quoted '<null>' is only the starting text; the script below
                        ' overwrites this paragraph's text each time the dialog opens.
                        ctrlPrompt.Tags.Append(String.Concat(BaseApp.GetString("Sei sicuro di voler interrompere la ricerca"), " '<null>'?"), enStringContent.Dirty)
                    End Using
                    ' 
                    modalDialogConfirm.Body.Tags.Append("<form>", enStringContent.Clean)
                    modalDialogConfirm.Body.Tags.Append("</form>", enStringContent.Clean)
                    ' 
                    ' Pulsanti
                    ' 
                    Using btnNo As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_outline, modalDialogConfirm.Footer, {jsBsModals.DataDismissModal})
                        ' <button type="button" class="btn btn-outline" data-dismiss="modal">No</button>
                        btnNo.Tags.Append(BaseApp.GetString("No"))
                    End Using
                    '
                    Using btnYes As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_none, modalDialogConfirm.Footer, String.Empty, "actionOk")
                        ' <button id="actionOk" type="button" class="btn">Sì</button>
                        btnYes.Tags.Append(BaseApp.GetString("Sì"))
                    End Using
                End Using
                ' 
                ' Aggiunge al codice di attivazione il codice Javascript per la gestione della finestra modale
                ' 
                Dim sbCode As New Text.StringBuilder("$(""#confirmActionModal"").on(""show.bs.modal"", function (event) {")
                sbCode.AppendLine()
                sbCode.AppendLine("var button = $(event.relatedTarget)") ' Button that triggered the modal
                sbCode.AppendLine("var sQuery = button.data(""paraquery"")") ' Extract info from data-* attributes
                sbCode.AppendLine("var sAction = button.data(""paraaction"")")
                sbCode.AppendLine("var sName = button.data(""paraname"")")
                sbCode.AppendLine("var modal = $(this)")
                ' Any action other than "stop" gets the removal prompt. For example, a button with
                ' data-paraaction="delete" and data-paraquery="x" shows "Sei sicuro di voler
                ' rimuovere la ricerca 'x'?".
                sbCode.AppendLine("if (sAction == ""stop"") {")
                sbCode.AppendFormat("modal.find(""#confirmActionModalPrompt"").text(""{0} '"" + sQuery + ""'?"")", BaseApp.GetString("Sei sicuro di voler interrompere la ricerca"))
                sbCode.AppendLine("} else {")
                sbCode.AppendFormat("modal.find(""#confirmActionModalPrompt"").text(""{0} '"" + sQuery + ""'?"")", BaseApp.GetString("Sei sicuro di voler rimuovere la ricerca"))
                sbCode.AppendLine("}")
                ' off("click") drops the handler bound on an earlier opening before binding a new
                ' one. So after the dialog has been opened three times, one confirmation navigates
                ' once, with the latest action and name.
                sbCode.AppendLine("$(""#actionOk"").off(""click"").click(function(){")
                sbCode.AppendLine("$('#confirmActionModal').modal('hide')")
                ' Example: a button with data-paraaction="stop" and data-paraname="t1" leads to
                ' manage.html?action=stop&name=t1, the URL that pageSearchManage.Init reads
                ' through its action and name parameters.
                sbCode.AppendLine("window.external.Navigate(""http://navajo.fws/home/search/manage.html?action="" + sAction + ""&name="" + sName)")
                sbCode.AppendLine("})")
                sbCode.AppendLine("});")
                ' The script is stored in Functions under the dialog's selector. Because it hangs
                ' on show.bs.modal, it runs at every opening of the dialog, not once at page load.
                Me.Functions("#confirmActionModal") = sbCode.ToString
            End If
        End Sub

#End Region

    End Class

#End Region

End Namespace
