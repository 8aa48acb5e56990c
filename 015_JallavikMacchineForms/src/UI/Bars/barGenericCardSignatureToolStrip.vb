' Relays commands from the uCardSign control to subscribers of the bar's ExecuteUICommand event.
' Before forwarding a signature (FirmaScheda) or role (MansioneScheda) command, it copies the
' value from uCardSign into the bar's matching property, so handlers find the bar already updated.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Menu

Namespace UI.Bars

    Partial Public Class barGenericCardSignatureToolStrip
        Implements ISupportContextMenuClick

#Region "Shared fields"

        Protected sFirmaLabelTextFormat As String
        Protected sFirmaLabelTextNull As String
        Protected sDataLabelTextFormat As String
        Protected sDataLabelTextNull As String

#End Region


#Region " Implementazione ISupportContextMenuClick "



        ''' <summary>
        ''' Returns True only when a handler is registered under the "ExecuteUICommand" key, e is
        ''' not Nothing, and no handler set e.Cancel. With no subscribers or a Nothing argument,
        ''' nothing is raised and the result is False.
        ''' </summary>
        Protected Function OnExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

            Dim boRes As Boolean = False

            If Not (Me.Events.Item("ExecuteUICommand") Is Nothing) AndAlso Not (e Is Nothing) Then

                '' Gestione Esecuzione del comando
                RaiseEvent ExecuteUICommand(sender, e)

                boRes = Not e.Cancel

            End If

            Return boRes

        End Function



#End Region


#Region "Shared Resources"

        Protected boReadOnly As Boolean
        Protected sStato As String
        Protected sStatoMenuLayout As String
        Protected imgStatoImage As Image

        Protected dtDataScheda As Date
        Protected sFirmaScheda As String
        Protected sMansioneScheda As String

#End Region


#Region " Proprietà "

#Region " Stato Navigazione e gestione "













#End Region

#End Region


#Region "Shared Events"









        Private Sub uCardSign_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)

            ' Commands already marked Managed are dropped: no property is copied and nothing is
            ' forwarded.
            If Not (e.Managed) Then

                Select Case e.Name

                    Case "FirmaScheda"

                        ' The copy happens before forwarding, so a handler reading FirmaScheda
                        ' during the event sees the new signature rather than the previous one.
                        Me.FirmaScheda = uCardSign.Firma

                        OnExecuteUICommand(sender, e)

                    Case "MansioneScheda"

                        Me.MansioneScheda = uCardSign.Mansione

                        OnExecuteUICommand(sender, e)

                    Case Else

                        ' Commands other than the two card fields go to subscribers unchanged,
                        ' with no local state touched.
                        OnExecuteUICommand(sender, e)

                End Select

            End If

        End Sub

#End Region


#Region "Costructor"



#End Region

#Region "UI Manager"


#End Region

    End Class

End Namespace
