' Declares a registration event handler with a clWasabiGUI sender and args derived from
' RegisterNewProductWasabiCancelEventArgs.
Namespace Jallavik.Framework.Wasabi


      Public Delegate Sub RegisterNewProductWasabiEventHandler(Of TRegisterNewProductWasabiCancelEventArgs As RegisterNewProductWasabiCancelEventArgs)( _
                              ByVal sender As clWasabiGUI, _
                              ByVal e As TRegisterNewProductWasabiCancelEventArgs)


            End Namespace
