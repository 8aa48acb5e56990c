' Event arguments that pair a DataObjectCommand with the data object, typed over DataSet, that it
' concerns. Both are fixed at construction and exposed read-only.
Imports Jallavik.DataObjects.Library.Interfaces

Namespace Events

    Public Class FactoryConsumerOperationEventArgs
        Inherits EventArgs

#Region "public properties"


        Public ReadOnly Property Command() As DataObjectCommand
            Get
                Return cmdCommand
            End Get
        End Property


        Public ReadOnly Property Oggetto() As IDataObject(Of DataSet)
            Get
                Return objOggetto
            End Get
        End Property

#End Region

#Region "private variables"

        Dim objOggetto As IDataObject(Of DataSet)
        Dim cmdCommand As DataObjectCommand

#End Region

#Region "constructors"

        ''' <summary>
        ''' Both ByRef parameters are only read, so the caller's variables stay unchanged.
        ''' </summary>
        Public Sub New(ByRef cmdCommandNew As DataObjectCommand, ByRef objOggettoNew As IDataObject(Of DataSet))
            cmdCommand = cmdCommandNew
            objOggetto = objOggettoNew
        End Sub

#End Region

    End Class

End Namespace
