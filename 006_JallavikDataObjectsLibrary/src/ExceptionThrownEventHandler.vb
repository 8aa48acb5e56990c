Imports System.Data.OleDb

''' <summary>
''' Delegato della generazione di un'Eccezione
''' </summary>
Public Delegate Sub ExceptionThrownEventHandler(Of TEventArgs As EventArgs)(ByVal sender As DataObjectCommand, _
                                                                            ByVal e As TEventArgs)
