Imports Jallavik.Framework.Nduja
Imports Jallavik.Framework.Wasabi
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Users

Namespace Jallavik.Framework.Security

    ''' <summary>
    ''' Chooses the licensing window. Create falls back to clWasabiGUI when no other window is
    ''' chosen or anything throws.
    ''' </summary>
    Public Class clSpicyFactory

        ''' <summary>
        ''' Crea un oggetto che implementa l'interfaccia ISpicyGUI.
        ''' </summary>
        ''' <returns>
        ''' Un oggetto che implementa l'interfaccia ISpicyGUI a seconda del prodotto richiesto
        ''' </returns>
        ''' <remarks>
        ''' La funzione prevede che l'oggetto ISpicyGUI sia creato a seconda di determinate regole di prodotto specificate internamente
        ''' </remarks>
        Public Shared Function Create() As ISpicyGUI

            ' An empty code never matches the "ADR" prefix, so it takes the default branch.
            Return Create(String.Empty)

        End Function


        ''' <summary>
        ''' Crea un oggetto che implementa l'interfaccia ISpicyGUI.
        ''' </summary>
        ''' <returns>
        ''' Un oggetto che implementa l'interfaccia ISpicyGUI a seconda del prodotto richiesto
        ''' </returns>
        ''' <remarks>
        ''' La funzione prevede che l'oggetto ISpicyGUI sia creato a seconda di determinate regole di prodotto specificate internamente
        ''' </remarks>
        Public Shared Function Create(sProductCode As String) As ISpicyGUI

            Dim oSpicyGUI As ISpicyGUI = Nothing

            ' Any exception here is swallowed and ends in the clWasabiGUI fallback. This includes
            ' a Nothing sProductCode failing in StartsWith.
            Try
                'Se è un prodotto nuovo - >
                'la/le condizioni inserite di seguito dovranno essere tolte dopo la messa in produzione e quando saranno presenti nel db i clienti di occhiali serviranno solo le condizioni contenute all'interno della function GetInstance di Wasabi.clWasabiGUI ed a monte le linee del modelo che sono specificate nell'elseif associato alla condizione.
                'Se è un prodotto vecchio - >
                'La wrapper function GetInstance dovrà essere resa pubblica, verranno specificate al di fuori di essa solo le condizioni particolari, ad esempio il check in caso il cliente sia Occhiali.

                If sProductCode.StartsWith("ADR") Then
                    oSpicyGUI = New clNdujaGUI()
                Else
                    ' gestiamo qui le verifiche sul prodotto per assicurarci di utilizzare l'interfaccia giusta
                    oSpicyGUI = New clNdujaGUI()
                End If

                ' This replaces the window picked above only when framework users are on and the
                ' updater endpoint key has a non-empty value.
                If App.BaseApp.Current.EventMan.UseFrameworkUsers Then
                    If Not String.IsNullOrEmpty(clUtente.SystemUser.Configurazione("CEM463.Updater.EndpointAddress")) Then
                        oSpicyGUI = New clNdujaGUI()
                    End If
                End If

                ' nel caso di prodotto occhialeria, gestiamo il fallback su macchine se è già installato wasabi macchine e non è italiano...
                ' sarà cura degli sviluppatori e degli utilizzatori fare i passi giusti a seconda delle lingue presenti!
                If oSpicyGUI Is Nothing Then
                    If CShort(NativeMethods.GetUserDefaultUILanguage()) <> 1040 Then
                        Dim sLanguage As String = If(String.IsNullOrEmpty(App.BaseApp.Localisation), "it", App.BaseApp.Localisation.ToLowerInvariant())
                        If sLanguage <> "it" Then
                            Dim sWasabiPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

                            If App.BaseApp.Current.ProductInternalCode = "CEMFUL" Then
                                sWasabiPath += "\Jallavik s.r.l\Wasabi\1.0\JallavikMacchine\Wasabi.was"
                            ElseIf App.BaseApp.Current.ProductInternalCode = "ADRFUL" Then
                                sWasabiPath += "\Jallavik s.r.l\Wasabi\1.0\JallavikADR\Wasabi.wbk"
                            Else
                                sWasabiPath += "\Jallavik s.r.l\Wasabi\1.0\" & App.BaseApp.Current.ProductInternalCode & "\Wasabi.was"
                            End If

                            If Not IO.File.Exists(sWasabiPath) Then
                                oSpicyGUI = New clNdujaGUI()
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Clearing the result makes Finally build clWasabiGUI, even if an instance was
                ' assigned before the failure.
                oSpicyGUI = Nothing
            Finally
                ' se non è andato a buon fine il tentativo Nduja, andiamo su Wasabi standard...
                If oSpicyGUI Is Nothing Then oSpicyGUI = New clWasabiGUI(sProductCode)
            End Try


            ' The result is never Nothing here unless the clWasabiGUI constructor itself throws,
            ' in which case the exception leaves Create.
            Return oSpicyGUI

        End Function

    End Class

End Namespace
