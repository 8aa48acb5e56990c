Imports Jallavik.DataObjects.Library.Interfaces
Imports System.ComponentModel
Imports System.Data

''' <summary>
''' Argomenti dell'Evento che gestisce l'Evento generico dei FatoryConsumer
''' </summary>
Public Class FactoryConsumerOperationEventArgs
    Inherits EventArgs

#Region "Fields"

    ''' <summary>
    ''' Both set once in the constructor and never changed; either may be Nothing, as nothing
    ''' checks them.
    ''' </summary>
    Dim cmd As DataObjectCommand
    Dim obj As IDataObject(Of DataSet)

#End Region

#Region "Properties"

    ''' <summary>Command corrente dll'entita'</summary>
    Public ReadOnly Property Command() As DataObjectCommand
        Get
            Return cmd
        End Get
    End Property

    ''' <summary>Entita' corrente</summary>
    Public ReadOnly Property Oggetto() As IDataObject(Of DataSet)
        Get
            Return obj
        End Get
    End Property

#End Region

#Region "Costructor"

    ''' <summary>
    ''' Costruttore dell'oggetto
    ''' </summary>
    ''' <param name="command">Comando che ha generato l'Evento</param>
    ''' <param name="oggetto">Entita'</param>
    Public Sub New(ByRef command As DataObjectCommand, ByRef oggetto As IDataObject(Of DataSet))
        MyBase.New()

        ' The ByRef parameters are only read, so later reassignment of the caller's variables
        ' does not change these fields.
        Me.cmd = command
        Me.obj = oggetto
    End Sub

#End Region

End Class
