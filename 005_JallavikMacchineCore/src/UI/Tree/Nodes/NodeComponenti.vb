Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.App

Namespace UI.Tree.Nodes

    ''' <summary>
    ''' Manages the list of product pieces
    ''' </summary>
    <BaseNodeInfo("ListaComponenti", "Macchina")>
    Public Class NodeComponenti
        Inherits BaseNode

#Region "Proprieta'"

        ''' <summary>
        ''' Il riferimento al progetto di cui fa parte il record
        ''' </summary>
        Public ReadOnly Property Progetto As NodeProgetto
            Get
                ' Returns the grandparent only for the chain of a NodeMacchina parent and a
                ' NodeProgetto grandparent; a missing node or any other type at either level gives
                ' Nothing.
                If Parent IsNot Nothing AndAlso TypeOf Parent Is NodeMacchina Then
                    If Parent.Parent IsNot Nothing AndAlso TypeOf Parent.Parent Is NodeProgetto Then
                        Return DirectCast(Parent.Parent, NodeProgetto)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property IconState As String
            Get
                Return "Ma2ZZZ"
            End Get
        End Property

        ''' <summary>
        ''' Gruppo di appartenenza del record
        ''' </summary>
        Public Overrides ReadOnly Property GroupName As String
            Get
                Return "ListaComponenti"
            End Get
        End Property

        Public Overrides ReadOnly Property SupportedEditOperations As enEditMenuState
            Get
                ' Attachment editing is the only operation this node enables.
                Return enEditMenuState.ModificaAllegati
            End Get
        End Property

#End Region

#Region "Metodi Pubblici"


        Public Overrides Function CheckRowVersion(row As DataRow) As Boolean
            ' Always False, whatever the row holds.
            Return False
        End Function

#End Region

#Region "Costruttore"

        Public Sub New()
            ' Without an argument the node gets Guid.Empty.
            Me.New(Guid.Empty)
        End Sub

        Public Sub New(gGUIDNew As Guid)
            MyBase.New(BaseApp.GetString("Componenti della linea"))
            Me.GUID = gGUIDNew
        End Sub

#End Region

    End Class
End Namespace
