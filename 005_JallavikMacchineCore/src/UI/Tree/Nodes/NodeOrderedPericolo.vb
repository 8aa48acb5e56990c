' A tree node that loads its numbering, separator and other extra fields from a DataRow or
' DbDataReader, builds its displayed text from a hierarchical code, and derives a combined icon
' state from related nodes. Both Sync overloads fill the fields with fallbacks, clear the cached
' icon state and the relations flag, then rebuild Text through proGetText, which reads CICompleto
' and so walks up the chain of NodeOrderedPericolo parents. Schede and Requisiti take the root
' children of a second tree model, ModelloRelazioni, which is built on first use around a copy of
' this node made from CurrentRow. IconStateScheda reads Schede and keeps its result until the next
' Sync, and changing Parent also rebuilds Text because the code depends on the ancestors.
Imports Jallavik.Framework
Imports Jallavik.Framework.App

Namespace UI.Tree.Nodes

#Region " Base Classes "

    <BaseNodeInfo("norPericolo", "norPericolo")> _
    <BaseNodeInfo("norPericolo", "Requisito")> _
    Public Class NodeOrderedPericolo
        Inherits NodeOrdered

#Region " Proprietà private "

        Private sDS As String
        Private iNumerazioneInterna As Int32
        Private iNumerazioneInternaCopia As Int32
        ''' <summary>
        ''' Chooses the format that ConvertiNumerazione applies to iNumerazioneInterna when
        ''' CICompleto builds the code.
        ''' </summary>
        Private iTipoNumerazione As enTipoNumerazione
        ''' <summary>
        ''' When True, CICompleto returns CI unchanged instead of building a code from the
        ''' numbering.
        ''' </summary>
        Private boCIPersonalizzato As Boolean
        Private sSeparatore As String
        Private sGruppoTematico As String
        Private iScheda As Int32
        Private sNormeRiferimento As String
        Private sLocalizzazione As String
        Private gGUIDP_norPericoloMaster As Guid
        ''' <summary>
        ''' Cached result of IconStateScheda; an empty value means it has not been computed yet, and
        ''' both Sync overloads clear it.
        ''' </summary>
        Private sIconStateScheda As String

        ''' <summary>
        ''' Copy of this node built from CurrentRow; it serves as the root of ModelloRelazioni, so
        ''' this node is not placed into a second model.
        ''' </summary>
        Private nSelfCopy As NodeOrderedPericolo = Nothing
        Private mModelloRelazioni As Aga.Controls.Tree.ITreeModel = Nothing
        ''' <summary>
        ''' Stores the result of proGetChildrenRelazioni; while it is False, each read of Schede or
        ''' Requisiti runs the search again.
        ''' </summary>
        Private boGotRelazioni As Boolean = False

        Private colSchede As ObjectModel.Collection(Of Core.UI.Tree.BaseNode) = Nothing
        Private colRequisiti As ObjectModel.Collection(Of Core.UI.Tree.BaseNode) = Nothing


#End Region

#Region " Proprietà pubbliche "

        Public Overridable Property DS() As String
            Get
                Return Me.sDS
            End Get
            Set(value As String)
                Me.sDS = value
            End Set
        End Property


        Public Property NumerazioneInterna() As Int32
            Get
                Return Me.iNumerazioneInterna
            End Get
            Set(value As Int32)
                Me.iNumerazioneInterna = value
            End Set
        End Property

        Public Property NumerazioneInternaCopia() As Int32
            Get
                Return Me.iNumerazioneInternaCopia
            End Get
            Set(value As Int32)
                Me.iNumerazioneInternaCopia = value
            End Set
        End Property


        Public Property TipoNumerazione() As enTipoNumerazione
            Get
                Return Me.iTipoNumerazione
            End Get
            Set(value As enTipoNumerazione)
                Me.iTipoNumerazione = value
            End Set
        End Property


        Public Property FlagCIPersonalizzato() As Boolean
            Get
                Return Me.boCIPersonalizzato
            End Get
            Set(value As Boolean)
                Me.boCIPersonalizzato = value
            End Set
        End Property


        Public Property Separatore() As String
            Get
                Return Me.sSeparatore
            End Get
            Set(value As String)
                Me.sSeparatore = value
            End Set
        End Property


        Public Property GruppoTematico() As String
            Get
                Return Me.sGruppoTematico
            End Get
            Set(value As String)
                Me.sGruppoTematico = value
            End Set
        End Property


        Public Property Scheda() As Int32
            Get
                Return Me.iScheda
            End Get
            Set(value As Int32)
                Me.iScheda = value
            End Set
        End Property


        Public Overridable Property NormeRiferimento() As String
            Get
                Return Me.sNormeRiferimento
            End Get
            Set(value As String)
                Me.sNormeRiferimento = value
            End Set
        End Property

        Public Overridable Property Localizzazione() As String
            Get
                Return Me.sLocalizzazione
            End Get
            Set(value As String)
                Me.sLocalizzazione = value
            End Set
        End Property


        Public Property GUIDP_norPericoloMaster() As Guid
            Get
                Return Me.gGUIDP_norPericoloMaster
            End Get
            Set(value As Guid)
                Me.gGUIDP_norPericoloMaster = value
            End Set
        End Property


        ''' <summary>
        ''' A non-empty CI is returned as is, as is CI when the flag is set or the parent is not a
        ''' NodeOrderedPericolo. Otherwise the own number is appended to the parent's full code. For
        ''' example, parent code "2", Separatore "." and a converted own number "3" give "2.3". A
        ''' NumerazioneInternaCopia above zero then adds a space and that number written as a
        ''' lowercase numeral adverb.
        ''' </summary>
        Public ReadOnly Property CICompleto() As String
            Get
                Dim sCI As String = Me.CI
                Dim nOrderedParent As NodeOrderedPericolo = If(Me.Parent IsNot Nothing AndAlso TypeOf Me.Parent Is NodeOrderedPericolo, CType(Me.Parent, NodeOrderedPericolo), Nothing)

                If String.IsNullOrEmpty(sCI) AndAlso Not Me.FlagCIPersonalizzato AndAlso nOrderedParent IsNot Nothing Then
                    sCI = Core.UI.Tree.Nodes.NodeOrdered.ConvertiNumerazione(Me.NumerazioneInterna, Me.TipoNumerazione)

                    ' Recursive: each NodeOrderedPericolo ancestor builds its own code the same
                    ' way, up to a node that has a CI or has no NodeOrderedPericolo parent.
                    Dim sCIParent As String = nOrderedParent.CICompleto

                    ' A parent whose code is empty or the literal "ROOT" adds no prefix, so a
                    ' child of the root shows only its own number.
                    If Not String.IsNullOrEmpty(sCIParent) AndAlso sCIParent <> "ROOT" Then
                        sCI = String.Format("{0}{1}{2}", sCIParent, Me.Separatore, sCI)
                    End If

                    If Me.NumerazioneInternaCopia > 0 Then
                        sCI = String.Format("{0} {1}", sCI, Core.UI.Tree.Nodes.NodeOrdered.ConvertiNumerazione(Me.NumerazioneInternaCopia, enTipoNumerazione.AvverbioNumeraleMinuscolo))
                    End If
                End If

                Return sCI
            End Get
        End Property


        ''' <summary>
        ''' Chapters and values already cached skip the calculation. If every scheda shares one
        ''' IconState, that value is kept; if any two differ the result is "Con000"; if there are no
        ''' schede it is "App000". An "App000" result is prefixed with this node's IconState, and
        ''' any other result with "Per". For example, with GroupName "PES" and no schede the result
        ''' is "PesApp000", and schede with two different states give "PerCon000".
        ''' </summary>
        Public ReadOnly Property IconStateScheda() As String
            Get
                Dim sIcon As String = Me.IconState

                If String.IsNullOrEmpty(Me.sIconStateScheda) AndAlso Not Me.IsCapitolo Then
                    Dim aRequisiti As ObjectModel.Collection(Of Core.UI.Tree.BaseNode) = Me.Schede
                    If aRequisiti IsNot Nothing AndAlso aRequisiti.Count > 0 Then
                        Dim sTemp As String = String.Empty
                        For Each node As Core.UI.Tree.BaseNode In aRequisiti
                            Dim sTempScheda As String = node.IconState
                            ' An empty IconState on a scheda is not a difference: the next
                            ' non-empty value simply replaces it. If all schede have empty states,
                            ' the cached result becomes just "Per".
                            If String.IsNullOrEmpty(sTemp) Then
                                sTemp = sTempScheda
                            Else
                                If sTemp <> sTempScheda Then
                                    sTemp = "Con000"
                                    Exit For
                                End If
                            End If
                        Next
                        Me.sIconStateScheda = sTemp
                    Else
                        Me.sIconStateScheda = "App000"
                    End If

                    If Me.sIconStateScheda = "App000" Then
                        Me.sIconStateScheda = sIcon & Me.sIconStateScheda
                    Else
                        Me.sIconStateScheda = "Per" & Me.sIconStateScheda
                    End If

                End If

                If String.IsNullOrEmpty(Me.sIconStateScheda) Then
                    Return sIcon
                Else
                    Return Me.sIconStateScheda
                End If
            End Get
        End Property


        ''' <summary>
        ''' On first read, builds a BaseTreeModel rooted at a fresh copy of this node that shares
        ''' the events object of the current Model. CType throws if Model does not implement
        ''' ITreeModelEventHelper.
        ''' </summary>
        Public Property ModelloRelazioni() As Aga.Controls.Tree.ITreeModel
            Get
                If Me.mModelloRelazioni Is Nothing Then
                    Me.nSelfCopy = New NodeOrderedPericolo(Me.CurrentRow)
                    Me.ModelloRelazioni = New Core.UI.Tree.Models.BaseTreeModel(Me.nSelfCopy, CType(Me.Model, Core.UI.Tree.Events.ITreeModelEventHelper).Events)
                    ' Giving the copy the same model means that reading ModelloRelazioni on the
                    ' copy returns this model instead of building another copy.
                    Me.nSelfCopy.ModelloRelazioni = Me.ModelloRelazioni
                End If

                Return Me.mModelloRelazioni
            End Get
            Protected Set(value As Aga.Controls.Tree.ITreeModel)
                Me.mModelloRelazioni = value
            End Set
        End Property


        ''' <summary>
        ''' Chapters never search for relations, so for them this returns whatever colSchede already
        ''' holds, which can be Nothing.
        ''' </summary>
        Public ReadOnly Property Schede() As ObjectModel.Collection(Of Core.UI.Tree.BaseNode)
            Get
                If Not Me.boGotRelazioni AndAlso Not Me.IsCapitolo Then
                    Me.boGotRelazioni = Me.proGetChildrenRelazioni()
                End If

                Return Me.colSchede
            End Get
        End Property


        ''' <summary>
        ''' Shares boGotRelazioni and the search with Schede, so one search fills both collections.
        ''' </summary>
        Public ReadOnly Property Requisiti() As ObjectModel.Collection(Of Core.UI.Tree.BaseNode)
            Get
                If Not Me.boGotRelazioni AndAlso Not Me.IsCapitolo Then
                    Me.boGotRelazioni = Me.proGetChildrenRelazioni()
                End If

                Return Me.colRequisiti
            End Get
        End Property

#End Region

#Region " Metodi protetti "

        ''' <summary>
        ''' Joins the code and Titolo as "code - Titolo". With no code it returns Titolo alone; with
        ''' no Titolo it returns the code alone.
        ''' </summary>
        Protected Overrides Function proGetText() As String
            Dim sText As String = Me.CICompleto
            If String.IsNullOrEmpty(sText) Then
                sText = Me.Titolo
            Else
                If Not String.IsNullOrEmpty(Me.Titolo) Then
                    sText = String.Format("{0} - {1}", sText, Me.Titolo)
                End If
            End If
            Return sText
        End Function


        ''' <summary>
        ''' Clears both collections, then sorts the root children of ModelloRelazioni by type:
        ''' NodeOrderedRequisito into colRequisiti and NodeDocFTVRScheda into colSchede. Other types
        ''' are ignored. A collection stays Nothing when no child of its type is found, so callers
        ''' must check for Nothing as well as Count.
        ''' </summary>
        Protected Function proGetChildrenRelazioni() As Boolean
            Dim boRet As Boolean = False

            Me.colSchede = Nothing
            Me.colRequisiti = Nothing

            Try

                ' Recupero altro nodo dell'albero:
                Dim enm As System.Collections.IEnumerable = Me.ModelloRelazioni.GetChildren(Aga.Controls.Tree.TreePath.Empty)

                If enm IsNot Nothing Then
                    For Each nFound As Object In enm
                        If TypeOf (nFound) Is NodeOrderedRequisito Then
                            If Me.colRequisiti Is Nothing Then
                                Me.colRequisiti = New ObjectModel.Collection(Of Core.UI.Tree.BaseNode) From {CType(nFound, Core.UI.Tree.BaseNode)}
                            Else
                                Me.colRequisiti.Add(CType(nFound, Core.UI.Tree.BaseNode))
                            End If
                        ElseIf TypeOf (nFound) Is NodeDocFTVRScheda Then
                            If Me.colSchede Is Nothing Then
                                Me.colSchede = New ObjectModel.Collection(Of Core.UI.Tree.BaseNode) From {CType(nFound, Core.UI.Tree.BaseNode)}
                            Else
                                Me.colSchede.Add(CType(nFound, Core.UI.Tree.BaseNode))
                            End If
                        End If
                    Next
                End If

            Catch ex As Exception
                boRet = False
            End Try

            Return boRet
        End Function

#End Region

#Region " Metodi overrides "

        ''' <summary>
        ''' Compares GroupName with "CAP" exactly, so the case must match. IconState, by contrast,
        ''' uppercases GroupName before comparing.
        ''' </summary>
        Public Overrides ReadOnly Property IsCapitolo As Boolean
            Get
                Dim boCapitolo As Boolean

                If Me.GroupName = "CAP" Then
                    boCapitolo = True
                Else
                    boCapitolo = False
                End If

                Return boCapitolo
            End Get
        End Property

        Public Overrides ReadOnly Property IconState() As String
            Get
                Dim sIcon As String = String.Empty

                ' A GroupName of Nothing throws here. "PES" and "PEV" get their own prefixes, and
                ' any other group gets "Per".
                Select Case Me.GroupName.ToUpperInvariant
                    Case "CAP"
                        sIcon = "CapOPE"
                    Case "PES"
                        sIcon = "Pes"
                    Case "PEV"
                        sIcon = "Pev"
                    Case Else
                        sIcon = "Per"
                End Select

                Return sIcon
            End Get
        End Property

        Public Overrides Property Parent As Core.UI.Tree.BaseNode
            Get
                Return MyBase.Parent
            End Get
            Set(value As Core.UI.Tree.BaseNode)
                ' Text is rebuilt only when the parent actually changes, because CICompleto takes
                ' its prefix from the parent.
                If MyBase.Parent IsNot value Then
                    MyBase.Parent = value
                    Me.Text = Me.proGetText()
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property IsLeaf() As Boolean
            Get
                ' Compares the two bounds: NodoSX 4 with NodoDX 5 differ by 1 and make a leaf,
                ' while 4 and 9 do not.
                Return (Me.NodoDX - Me.NodoSX) <= 1
            End Get
        End Property


        ''' <summary>
        ''' Does nothing and returns False when the base Sync fails. Each optional column that is
        ''' missing or DBNull falls back to a default: NumerazioneInterna 1, NumerazioneInternaCopia
        ''' 0, Automatica numbering, separator "." and empty strings or Guid.Empty.
        ''' </summary>
        Public Overrides Function Sync(row As System.Data.DataRow) As Boolean
            If MyBase.Sync(row) Then
                If row.Table.Columns.Contains("DS") AndAlso Not row.IsNull("DS") Then
                    Me.DS = row("DS").ToString()
                Else
                    Me.DS = String.Empty
                End If

                If row.Table.Columns.Contains("NumerazioneInterna") AndAlso Not row.IsNull("NumerazioneInterna") Then
                    Me.NumerazioneInterna = CInt(row("NumerazioneInterna"))
                Else
                    Me.NumerazioneInterna = 1
                End If

                If row.Table.Columns.Contains("NumerazioneInternaCopia") AndAlso Not row.IsNull("NumerazioneInternaCopia") Then
                    Me.NumerazioneInternaCopia = CInt(row("NumerazioneInternaCopia"))
                Else
                    Me.NumerazioneInternaCopia = 0
                End If

                If row.Table.Columns.Contains("TipoNumerazione") AndAlso Not row.IsNull("TipoNumerazione") Then
                    Me.TipoNumerazione = CType(CInt(row("TipoNumerazione")), enTipoNumerazione)
                Else
                    Me.TipoNumerazione = enTipoNumerazione.Automatica
                End If

                If row.Table.Columns.Contains("flCIPersonalizzato") AndAlso Not row.IsNull("flCIPersonalizzato") Then
                    Me.FlagCIPersonalizzato = CBool(row("flCIPersonalizzato"))
                Else
                    Me.FlagCIPersonalizzato = False
                End If

                If row.Table.Columns.Contains("Separatore") AndAlso Not row.IsNull("Separatore") Then
                    Me.Separatore = row("Separatore").ToString()
                Else
                    Me.Separatore = "."
                End If

                If row.Table.Columns.Contains("GruppoTematico") AndAlso Not row.IsNull("GruppoTematico") Then
                    Me.GruppoTematico = row("GruppoTematico").ToString()
                Else
                    Me.GruppoTematico = String.Empty
                End If

                If row.Table.Columns.Contains("Scheda") AndAlso Not row.IsNull("Scheda") Then
                    Me.Scheda = CInt(row("Scheda"))
                Else
                    Me.Scheda = 0
                End If

                If row.Table.Columns.Contains("NormeRiferimento") AndAlso Not row.IsNull("NormeRiferimento") Then
                    Me.NormeRiferimento = row("NormeRiferimento").ToString()
                Else
                    Me.NormeRiferimento = String.Empty
                End If

                If row.Table.Columns.Contains("Localizzazione") AndAlso Not row.IsNull("Localizzazione") Then
                    Me.Localizzazione = row("Localizzazione").ToString()
                Else
                    Me.Localizzazione = String.Empty
                End If

                If row.Table.Columns.Contains("GUIDP_norPericoloMaster") AndAlso Not row.IsNull("GUIDP_norPericoloMaster") Then
                    Me.GUIDP_norPericoloMaster = CType(row("GUIDP_norPericoloMaster"), Guid)
                Else
                    Me.GUIDP_norPericoloMaster = Guid.Empty
                End If

                ' Clearing the icon cache and the relations flag makes IconStateScheda, Schede and
                ' Requisiti compute again from the new data.
                Me.sIconStateScheda = String.Empty
                Me.boGotRelazioni = False

                ' Text is rebuilt last, after every field that CICompleto reads has been set.
                Me.Text = Me.proGetText()

                Return True
            End If

            Return False
        End Function


        ''' <summary>
        ''' Uses the same fallbacks as the DataRow overload, passed through BaseApp.NotNull. Unlike
        ''' that overload it never checks that a column exists, and a DbDataReader throws when asked
        ''' for a column it does not have.
        ''' </summary>
        Public Overrides Function Sync(rdr As System.Data.Common.DbDataReader) As Boolean
            If MyBase.Sync(rdr) Then
                Me.DS = CStr(BaseApp.NotNull(rdr("DS"), String.Empty))
                Me.NumerazioneInterna = CInt(BaseApp.NotNull(rdr("NumerazioneInterna"), 1))
                Me.NumerazioneInternaCopia = CInt(BaseApp.NotNull(rdr("NumerazioneInternaCopia"), 0))
                Me.TipoNumerazione = CType(CInt(BaseApp.NotNull(rdr("TipoNumerazione"), enTipoNumerazione.Automatica)), enTipoNumerazione)
                Me.FlagCIPersonalizzato = CBool(BaseApp.NotNull(rdr("flCIPersonalizzato"), False))
                Me.Separatore = CStr(BaseApp.NotNull(rdr("Separatore"), "."))
                Me.GruppoTematico = CStr(BaseApp.NotNull(rdr("GruppoTematico"), String.Empty))
                Me.Scheda = CInt(BaseApp.NotNull(rdr("Scheda"), 0))
                Me.NormeRiferimento = CStr(BaseApp.NotNull(rdr("NormeRiferimento"), String.Empty))
                Me.Localizzazione = CStr(BaseApp.NotNull(rdr("Localizzazione"), String.Empty))
                Me.GUIDP_norPericoloMaster = CType(BaseApp.NotNull(rdr("GUIDP_norPericoloMaster"), Guid.Empty), Guid)

                Me.sIconStateScheda = String.Empty
                Me.boGotRelazioni = False

                Me.Text = Me.proGetText()

                Return True
            End If

            Return False
        End Function


#End Region

#Region " Costruttori "

        ''' <summary>
        ''' These defaults differ from the Sync fallbacks: numbering 0 instead of 1 and an empty
        ''' separator instead of ".". Text is built at once, from fields that are still empty.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            Me.sDS = String.Empty
            Me.iNumerazioneInterna = Nothing
            Me.iNumerazioneInternaCopia = Nothing
            Me.iTipoNumerazione = enTipoNumerazione.Automatica
            Me.boCIPersonalizzato = Nothing
            Me.sSeparatore = String.Empty
            Me.sGruppoTematico = String.Empty
            Me.iScheda = Nothing
            Me.sNormeRiferimento = String.Empty
            Me.sLocalizzazione = String.Empty
            Me.gGUIDP_norPericoloMaster = New Guid
            Me.sIconStateScheda = String.Empty

            Me.Text = Me.proGetText()
        End Sub

        ''' <summary>
        ''' Only passes the row to the base constructor; this class sets none of its own fields
        ''' here.
        ''' </summary>
        Public Sub New(row As DataRow)
            MyBase.New(row)
        End Sub

        ''' <summary>
        ''' Only passes the reader to the base constructor; this class sets none of its own fields
        ''' here.
        ''' </summary>
        Public Sub New(rdr As System.Data.Common.DbDataReader)
            MyBase.New(rdr)
        End Sub

#End Region

    End Class

#End Region


End Namespace
