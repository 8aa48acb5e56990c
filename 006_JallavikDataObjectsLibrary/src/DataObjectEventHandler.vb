Imports Jallavik.DataObjects.Library.Interfaces

''' <summary>
''' Delegato della generazione dell'Evento di Update/Validating/Updated del DatsetCommand
''' </summary>
Public Delegate Sub DataObjectEventHandler(Of TEventArgs As EventArgs)(ByVal sender As IDataObject, _
                                                                       ByVal e As TEventArgs)
