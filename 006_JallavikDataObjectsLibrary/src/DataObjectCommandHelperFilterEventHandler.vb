Imports System.ComponentModel

''' <summary>
''' Delegato dell'Evento che viene generato prima di filtrare 
''' un DataTable nell'operazione di RetrieveDataSet
''' </summary>
Public Delegate Sub DataObjectCommandHelperFilterEventHandler(Of TCancelEventArgs As CancelEventArgs)(ByVal sender As DataObjectCommandHelper, _
                                                                                                      ByVal e As TCancelEventArgs)
