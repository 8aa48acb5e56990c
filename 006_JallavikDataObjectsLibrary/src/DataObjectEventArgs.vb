Imports Jallavik.DataObjects.Library.Interfaces
Imports System.ComponentModel
Imports System.Data

''' <summary>
''' Argomenti dell'Evento di Update/Validating/Updated del DatsetCommand
''' </summary>
Public Class DataObjectEventArgs
    Inherits CancelEventArgs

#Region "Fields"

    ''' <summary>
    ''' Set only by the constructor and exposed read-only, so the source, command and table of
    ''' an event stay fixed.
    ''' </summary>
    Dim dsSource As DataSet
    Dim cmd As DataObjectCommand
    Dim sTable As String

#End Region

#Region "Properties"

    Public ReadOnly Property Source() As DataSet
        Get
            Return dsSource
        End Get
    End Property

    Public ReadOnly Property Command() As DataObjectCommand
        Get
            Return cmd
        End Get
    End Property

    Public ReadOnly Property Table() As String
        Get
            Return sTable
        End Get
    End Property

#End Region

#Region "Costructor"

    ''' <summary>
    ''' Costruttore dell'oggetto
    ''' </summary>
    ''' <param name="dsNEW">Contenuto interessato dall'Evento</param>
    ''' <param name="commandNEW">Comando che ha generato l'Evento</param>
    ''' <param name="tableNEW">Tabella interessata</param>
    Public Sub New(ByVal dsNEW As DataSet, ByVal commandNEW As DataObjectCommand, ByVal tableNEW As String)
        MyBase.New()

        ' DataSet is a reference type, so handlers work on the caller's own instance and the
        ' caller sees their changes.
        dsSource = dsNEW
        cmd = commandNEW
        sTable = tableNEW
    End Sub

#End Region

End Class
