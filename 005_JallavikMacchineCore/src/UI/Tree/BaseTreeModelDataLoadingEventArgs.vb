Namespace UI.Tree
    ''' <summary>
    ''' Evento generato dal model quando necessita dei dati per i Nodes
    ''' </summary>
    Public Class BaseTreeModelDataLoadingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

#Region " Properties "

        ''' <summary>
        ''' Data Reader contente i valori dei nodes
        ''' </summary>
        Private cDataReader As System.Data.Common.DbDataReader = Nothing

        ''' <summary>
        ''' The handler sets an open reader positioned before the first row. The model reads it
        ''' through and closes it, and treats a closed reader as none.
        ''' </summary>
        Public Property DataReader() As System.Data.Common.DbDataReader
            Get
                Return cDataReader
            End Get
            Set(value As System.Data.Common.DbDataReader)
                cDataReader = value
            End Set
        End Property

        Private nNode As BaseNode = Nothing
        Public ReadOnly Property Node() As BaseNode
            Get
                Return nNode
            End Get
        End Property

#End Region

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' nparent is the node whose children are wanted. The parameterless form is the top-level
        ''' company request and leaves Node as Nothing.
        ''' </summary>
        Public Sub New(nparent As BaseNode)
            MyBase.New()

            Me.nNode = nparent

        End Sub

#End Region

    End Class
End Namespace
