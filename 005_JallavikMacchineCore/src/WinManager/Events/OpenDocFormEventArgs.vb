' Open-form arguments that also carry the GUID of the object a document form should show. Every
' constructor funnels into the four-argument one. That constructor passes the object name, parent
' and parameters to the base and then stores the GUID. Omitted values default to an empty parent,
' Guid.Empty and no parameter dictionary.
Option Explicit On
Option Strict On
Option Infer Off

Namespace WinManager.Events
Public Class OpenDocFormEventArgs
    Inherits OpenFormEventArgs

#Region " DECLARATIONS "

    'PUB
    'PROT
    Private gObjectGUID As Guid

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' GUID oggetto
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property ObjectGUID() As Guid
        Get
            Return Me.gObjectGUID
        End Get
        Protected Set
            ' Only derived classes can change the GUID after construction.
            Me.gObjectGUID = Value
        End Set
    End Property

#End Region

#Region " INIT "

    ''' <summary>
    ''' With only the object name the GUID is Guid.Empty, so a handler cannot tell this apart from
    ''' an explicitly passed empty GUID.
    ''' </summary>
    Public Sub New(ByVal sObjectNEW As String)
        Me.New(sObjectNEW, String.Empty, Guid.Empty, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.New(sObjectNEW, String.Empty, Guid.Empty, dicParaNEW)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid)
        Me.New(sObjectNEW, String.Empty, gObjectGUIDNEW, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.New(sObjectNEW, String.Empty, gObjectGUIDNEW, dicParaNEW)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
        Me.New(sObjectNEW, sObjectParentNEW, Guid.Empty, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid)
        Me.New(sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
        MyBase.New(sObjectNEW, sObjectParentNEW, dicParaNEW)
        
        Me.gObjectGUID = gObjectGUIDNEW
    End Sub

#End Region

End Class
End Namespace
