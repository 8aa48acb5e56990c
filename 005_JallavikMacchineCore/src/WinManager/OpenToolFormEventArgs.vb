' Event arguments for opening a tool window bound to the consumer that asked for it. The
' constructor passes the consumer's DataMemberTable to the base. It keeps the consumer as the
' reference form only when that consumer is a Form. Otherwise ReferenceForm stays Nothing and
' ReferenceFormName falls back to the base Object value. ToolWindow is left for a handler to
' assign.
Imports System.Windows.Forms
Imports Jallavik.DataObjects.Library

Namespace WinManager

    Public Class OpenToolFormEventArgs
        Inherits OpenFormEventArgs

        Private frmReferenceForm As Form
        Public ReadOnly Property ReferenceForm() As Form
            Get
                Return frmReferenceForm
            End Get
        End Property

        Private cToolWindow As IWinManagerToolWindow
        Public Property ToolWindow() As IWinManagerToolWindow
            Get
                Return cToolWindow
            End Get
            Set(ByVal value As IWinManagerToolWindow)
                cToolWindow = value
            End Set
        End Property

        Public ReadOnly Property ReferenceFormName() As String
            Get
                If ReferenceForm IsNot Nothing Then
                    Return ReferenceForm.Name
                Else
                    Return [Object]
                End If
            End Get
        End Property


        Public Sub New(ByVal iMyConsumer As IFactoryConsumer)
            ' A Nothing consumer fails here, before any field is set.
            MyBase.New(iMyConsumer.DataMemberTable)
            If TypeOf iMyConsumer Is Form Then
                Me.frmReferenceForm = CType(iMyConsumer, Form)
            End If


        End Sub
    End Class


End Namespace
