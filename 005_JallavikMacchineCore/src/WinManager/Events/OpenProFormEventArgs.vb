' Open-form arguments for a document form that can report back how it was closed and which factory
' consumer opened it. They extend the document arguments with a DialogResult, initialised to None,
' and a parent consumer reference. Both can be set publicly after construction, and all
' constructors chain to the four-argument one.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Windows.Forms
Imports Jallavik.DataObjects.Library.Interfaces

Namespace WinManager.Events
Public Class OpenProFormEventArgs
    Inherits Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs

#Region " DECLARATIONS "

    'PUB
    'PROT
    Private iFormResult As DialogResult
    Private cParentConsumer As IFactoryConsumer

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' The public setter lets the opened form write its result into the same arguments object, so
    ''' whoever holds that object can read the result afterwards.
    ''' </summary>
    Public Overridable Property FormResult() As DialogResult
        Get
            Return Me.iFormResult
        End Get
        Set(value As DialogResult)
            Me.iFormResult = value
        End Set
    End Property

    ''' <summary>
    ''' No constructor sets this, so it stays Nothing until assigned; unlike the other properties,
    ''' it is not Overridable.
    ''' </summary>
    Public Property ParentConsumer() As IFactoryConsumer
        Get
            Return Me.cParentConsumer
        End Get
        Set(value As IFactoryConsumer)
            Me.cParentConsumer = value
        End Set
    End Property

#End Region

#Region " INIT "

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
        MyBase.New(sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, dicParaNEW)
        ' Sets None after the base constructor, so a result left untouched reads as no result.
        Me.iFormResult = DialogResult.None
    End Sub

#End Region

End Class
End Namespace
