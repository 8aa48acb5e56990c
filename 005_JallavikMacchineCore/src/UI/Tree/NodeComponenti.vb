' Fixed tree node with a localized caption that stands for a machine's component list, returned by
' the tree model after the FascicoloTecnico children. Being locked, it is kept across reloads.
Namespace UI.Tree
    ''' <summary>
    ''' Tree node della lista componenti
    ''' </summary>
    <BaseNodeInfo("ListaComponenti", "Macchina")> _
    Public Class NodeComponenti
        Inherits BaseNode

#Region " Properties "

        Private sStato As String 'Modifica 09/01/2010
        Public Property Stato() As String
            Get
                Return sStato
            End Get
            Set(value As String)
                sStato = value
            End Set
        End Property

        ''' <summary>
        ''' Ritorna il NodeProgetto a cui appartiene il Nodo
        ''' </summary>
        Public ReadOnly Property Progetto() As NodeProgetto
            Get
                ' The project is found only at a fixed depth: the parent must be a NodeMacchina
                ' and the grandparent a NodeProgetto, otherwise the result is Nothing.
                If Me.Parent IsNot Nothing AndAlso TypeOf Me.Parent Is NodeMacchina Then
                    If Me.Parent.Parent IsNot Nothing AndAlso TypeOf Me.Parent.Parent Is NodeProgetto Then
                        Return CType(Parent.Parent, NodeProgetto)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property IconState() As String
            Get
                Return "Ma2ZZZ"
            End Get
        End Property

        Public Overrides ReadOnly Property GroupName() As String
            Get
                Return "ListaComponenti"
            End Get
        End Property

        ''' <summary>
        ''' Because this returns True, proCleanNode skips this node when a reload does not return
        ''' it, so it is not moved to Trash.
        ''' </summary>
        Public Overrides ReadOnly Property Locked() As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

#Region " Methods "


        Public Overrides Function CheckRowVersion(row As System.Data.DataRow) As Boolean
            Return False
        End Function

#End Region

#Region " Constructors "

        Public Sub New(gGUID As Guid)
            ' The caption comes from BaseApp.GetString, and the state starts as "ZZZ" as in
            ' NodeAzienda.
            MyBase.New(Jallavik.Framework.App.BaseApp.GetString("Componenti della linea"))
            Me.sStato = "ZZZ" 'Modifica 09/01/2010

            Me.GUID = gGUID
        End Sub

        Public Sub New()
            Me.New(Guid.Empty)
        End Sub

#End Region

    End Class
End Namespace
