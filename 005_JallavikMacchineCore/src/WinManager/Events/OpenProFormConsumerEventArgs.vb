' Event arguments for opening a form on behalf of a consumer, adding a result GUID to the base
' arguments. Every constructor leads to the four-argument one, which passes everything to the base
' and seeds ObjectGUIDResult with the input GUID. A request therefore starts with its own GUID,
' and only code in the same assembly can later overwrite it.
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.UI.FormManager.Events

Namespace WinManager.Events
Public Class OpenProFormConsumerEventArgs
    Inherits OpenProFormEventArgs

    Private gObjectGUIDResult As Guid

    ''' <summary>
    ''' Reads and writes the base ParentConsumer directly, so both properties always hold the same
    ''' value.
    ''' </summary>
    Public Property ParentConsumer() As IFactoryConsumer
        Get
            Return MyBase.ParentConsumer
        End Get
        Set(ByVal value As IFactoryConsumer)
            MyBase.ParentConsumer = value
        End Set
    End Property

    ''' <summary>
    ''' La guid dell'oggetto aperto o l'output del GUID qualora creato (modify consuma in input un GUID e lo processa, add non consuma un GUI in input ma lo esporta in output) 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property ObjectGUIDResult() As Guid
        Get
            Return Me.gObjectGUIDResult
        End Get
        Friend Set(ByVal value As Guid)
            Me.gObjectGUIDResult = value
        End Set
    End Property

    ''' <summary>
    ''' Omitted arguments become an empty parent string, a Nothing parameter dictionary and Nothing
    ''' for the GUID, which for a Guid means Guid.Empty. For example, New("X") starts with
    ''' ObjectGUIDResult equal to Guid.Empty.
    ''' </summary>
    Public Sub New(ByVal sObjectNEW As String)
        Me.New(sObjectNEW, String.Empty, Nothing, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.New(sObjectNEW, String.Empty, Nothing, dicParaNEW)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid)
        Me.New(sObjectNEW, String.Empty, gObjectGUIDNEW, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.New(sObjectNEW, String.Empty, gObjectGUIDNEW, dicParaNEW)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
        Me.New(sObjectNEW, sObjectParentNEW, Nothing, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid)
        Me.New(sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
        MyBase.New(sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, dicParaNEW)
        Me.gObjectGUIDResult = gObjectGUIDNEW
    End Sub
End Class
End Namespace
