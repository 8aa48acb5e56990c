Imports System.Data
Imports System.Data.OleDb

''' <summary>
''' Delegato che restituisce il valore di un singolo campo
''' </summary>
Public Delegate Function DataObjectCommandSingleFieldValueGetterDelegate(ByVal rowOriginal As DataRow, _
                                                                         ByVal valueOriginal As Object, _
                                                                         ByVal sColumnName As String, _
                                                                         ByVal sender As DataObjectCommand) As Object
