' Cancelable event arguments that bundle a DataSet, the DataObjectCommand acting on it and a table
' name, all fixed at construction and read-only afterwards.
Imports System.ComponentModel

Namespace Events

    Public Class DataObjectEventArgs
        Inherits CancelEventArgs
#Region "public properties"

        Public ReadOnly Property Source() As DataSet
            Get
                Return dsSource
            End Get
        End Property


        Public ReadOnly Property Command() As DataObjectCommand
            Get
                Return cmdCommand
            End Get
        End Property


        Public ReadOnly Property Table() As String
            Get
                Return sTable
            End Get
        End Property

#End Region

#Region "private variables"

        Dim dsSource As DataSet
        Dim cmdCommand As DataObjectCommand
        Dim sTable As String

#End Region

#Region "constructors"

        ''' <summary>
        ''' The three values are stored as given, with no null check, so handlers may see Nothing in
        ''' any of them.
        ''' </summary>
        Public Sub New(ByVal dsNEW As DataSet, commandNEW As DataObjectCommand, tableNEW As String)
            dsSource = dsNEW
            cmdCommand = commandNEW
            sTable = tableNEW
        End Sub

#End Region

    End Class

End Namespace
