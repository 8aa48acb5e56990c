' A project node for the tree: it holds a state code that selects its icon key and can switch into
' a "line" mode that keeps machine nodes by GUID. The two Sync overloads refresh the display text
' from the CI column and the state from the Stato column. The full constructor decides whether a
' logged-in guest user may operate on the node. NodeStateIconAdv is a state-icon control that
' first looks up the node's value as a key in its own ImageList and falls back to the inherited
' icon otherwise.
Imports System.Drawing
Imports System.Windows.Forms
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.App

Namespace UI.Tree

    <BaseNodeInfo("Progetto", "Azienda")> _
    Public Class NodeProgetto
        Inherits BaseNode

#Region "Proprieta'"

        ''' <summary>
        ''' The default "ZZZ" falls into the Case Else of IconState, so a fresh node shows "PrZZZ".
        ''' </summary>
        Private sStato As String = "ZZZ"

        Public Property Stato() As String
            Get
                Return sStato
            End Get
            Set(ByVal Value As String)
                sStato = Value
            End Set
        End Property

        Private boLinea As Boolean = False
        ''' <summary>
        ''' The dictionary exists only while flLinea is True and is Nothing otherwise, which is why
        ''' the indexer checks flLinea before touching it.
        ''' </summary>
        Private dicLinee As Dictionary(Of Guid, NodeMacchina) = Nothing

        Public Property flLinea() As Boolean
            Get
                Return boLinea
            End Get
            Set(ByVal Value As Boolean)
                ' Assigning True always builds a new empty dictionary, even if line mode was
                ' already on, so any machines stored earlier are dropped; assigning False also
                ' drops them and clears the "(linea)" marker.
                boLinea = Value
                If boLinea Then
                    dicLinee = New Dictionary(Of Guid, NodeMacchina)

                    'Rappresentazione conmp.
                    Me.MoreData = "(linea)"
                Else
                    dicLinee = Nothing

                    Me.MoreData = String.Empty
                End If
            End Set
        End Property

        ''' <summary>
        ''' Get returns Nothing when line mode is off or the GUID is absent. Set is silently ignored
        ''' when line mode is off; otherwise it adds the entry, or replaces it when the GUID is
        ''' already present.
        ''' </summary>
        Default Public Property Linea(ByVal gGUIDMacchina As Guid) As NodeMacchina
            Get
                'Verifica esistenza codice...
                Dim nodeMacchina As NodeMacchina = Nothing
                If Me.flLinea Then
                    If Not dicLinee.TryGetValue(gGUIDMacchina, nodeMacchina) Then
                        Return Nothing
                    End If
                End If
                Return nodeMacchina
            End Get
            Set(ByVal Value As NodeMacchina)
                If Me.flLinea Then
                    If Not dicLinee.ContainsKey(gGUIDMacchina) Then
                        dicLinee.Add(gGUIDMacchina, Value)
                    Else
                        dicLinee(gGUIDMacchina) = Value
                    End If
                End If
            End Set
        End Property

#Region "Contextual Info"

        Public Overrides Sub AddChild(ByVal nChild As BaseNode)
            MyBase.AddChild(nChild)
        End Sub

#End Region

#End Region

        ''' <summary>
        ''' The state is compared case-insensitively and upper-cased into the key, e.g. "blo" gives
        ''' "PrBLO". Any other value, such as "ZZZ" or "", gives "PrZZZ".
        ''' </summary>
        Public Overrides ReadOnly Property IconState() As String
            Get
                Select Case Me.Stato.ToUpperInvariant
                    Case "BLO", "DEL", "INU", "TER"
                        Return "Pr" + Me.Stato.ToUpperInvariant
                    Case Else
                        Return "PrZZZ"
                End Select
            End Get
        End Property

        Public Overrides ReadOnly Property GroupName() As String
            Get
                Return "Progetto"
            End Get
        End Property

        ''' <summary>
        ''' A Nothing row returns False and changes nothing. Stato is always overwritten, and Text
        ''' is assigned only when the CI value differs. Unlike the reader overload, this one leaves
        ''' dtUltimaModifica untouched.
        ''' </summary>
        Public Overloads Overrides Function Sync(ByVal row As DataRow) As Boolean
            If Not row Is Nothing Then
                Dim sText As String = row("CI").ToString
                Me.Stato = row("Stato").ToString
                If sText <> Me.Text Then
                    Me.Text = sText
                End If
                Return True
            Else
                Return False
            End If
        End Function

        Public Overloads Overrides Function Sync(ByVal rdr As System.Data.Common.DbDataReader) As Boolean
            If Not rdr Is Nothing Then
                Dim sText As String = rdr("CI").ToString
                Me.Stato = rdr("Stato").ToString
                If sText <> Me.Text Then
                    Me.Text = sText
                End If
                ' A database null in dtModifica becomes Date.MinValue before CDate, so the
                ' conversion never sees DBNull.
                Me.dtUltimaModifica = CDate(BaseApp.NotNull(Of Object)(rdr("dtModifica"), Date.MinValue))

                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' When the base check fails, the function ends without a Return and VB yields False.
        ''' Otherwise the result is True only if the parent company GUID differs between the row's
        ''' Original and Current versions.
        ''' </summary>
        Public Overrides Function CheckRowVersion(ByVal row As System.Data.DataRow) As Boolean
            If MyBase.CheckRowVersion(row) Then
                ' A node, just like a DataTable, Folder or other data-related class has a Current
                ' and an Original version, of which the Current always contain the latest version of
                ' the related DataRow.
                ' The code returns True if the node has been updated with respect to its DataRow and 
                ' this function is meant for synchronisation purposes.
                Return row("GUIDP_Azienda", DataRowVersion.Current) <> row("GUIDP_Azienda", DataRowVersion.Original)
            End If
        End Function

#Region "Costructor and Destructor"

        ''' <summary>
        ''' Initializes a new instance of class <see cref="NodeProgetto"/>.
        ''' </summary>
        ''' <param name="sCI">CI.</param>
        ''' <param name="gGUID">GUID.</param>
        ''' <remarks>
        ''' Notes to callers.
        ''' </remarks>
        Public Sub New(ByVal sCI As String, ByVal gGUID As Guid)
            MyBase.New(sCI)
            Me.GUID = gGUID
            Try
                ' Only a logged-in guest is evaluated here; any other user keeps the
                ' UserAllowedOperation value that BaseNode provides. A global Negata denies
                ' outright. Otherwise the per-GUID value must be Consentita to allow.
                If clUtente.CurrentUser.IsLogged AndAlso clUtente.CurrentUser.Ruolo = enRuoliUtente.Ospite Then
                    Dim AutoAz As clAutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(11174)
                    If AutoAz.Valore = enValoreAutorizzazione.Negata Then
                        Me.UserAllowedOperation = BaseNode.UserAllowedOperationEnum.Deny
                    Else
                        If AutoAz.ValorePerGUID(gGUID) = enValoreAutorizzazione.Consentita Then
                            Me.UserAllowedOperation = BaseNode.UserAllowedOperationEnum.Allowed
                        Else
                            Me.UserAllowedOperation = BaseNode.UserAllowedOperationEnum.Deny
                        End If
                    End If
                End If
            Catch ex As Exception
                'Genera errore ma mantiene la stabilita' del nodo.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

        End Sub

        ''' <summary>
        ''' Initializes a new instance of class <see cref="NodeProgetto"/>.
        ''' </summary>
        ''' <remarks>
        ''' Notes to callers.
        ''' </remarks>
        Public Sub New()
            ' The permission check in the full constructor therefore runs with Guid.Empty as the
            ' node GUID.
            Me.New(String.Empty, Guid.Empty)
        End Sub

#End Region

    End Class

    Public Class NodeStateIconAdv
        Inherits Aga.Controls.Tree.NodeControls.NodeStateIcon

        Private il As ImageList

        Public Sub New()
        End Sub

        Public Property ImageList() As ImageList
            Get
                Return il
            End Get
            Set(ByVal value As ImageList)
                il = value
            End Set
        End Property

        ''' <summary>
        ''' For example, a value of "PrBLO" returns that ImageList image if the key exists. A
        ''' Nothing value becomes an empty key through Convert.ToString.
        ''' </summary>
        Protected Overrides Function GetIcon(ByVal node As Aga.Controls.Tree.TreeNodeAdv) As Image
            Dim im As Image = Nothing
            If Not ImageList Is Nothing Then
                Dim sKey As String = Convert.ToString(GetValue(node))
                If ImageList.Images.ContainsKey(sKey) Then
                    im = ImageList.Images(sKey)
                End If
            End If
            ' The inherited icon is used both when no ImageList is set and when the key is
            ' missing.
            If im Is Nothing Then
                im = MyBase.GetIcon(node)
            End If
            Return im
        End Function
    End Class

End Namespace
