' Represents a requirement node in an ordered tree and builds its display text from a hierarchical
' number and its title. Sync reads numbering, separator and reference fields from a DataRow or
' DbDataReader, clears the derived icon state and relation flag, and then rebuilds Text.
' CICompleto climbs the chain of requirement parents to compose the full number, so changing
' Parent also rebuilds Text. Related sheets, hazards and sub-requirements come from a second tree
' model built over a copy of this node. Check states go through the owning model's event helper,
' which can supply the state or refuse a change.
Imports System.Data
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Enums
Imports Jallavik.Macchine.Core.UI.Tree.Events
Imports Aga.Controls.Tree
Imports System.ComponentModel
Imports Jallavik.Framework.UI

Namespace UI.Tree.Nodes

  ''' <summary>
  ''' Tree node with its own numbering fields and lazily loaded relations; the three BaseNodeInfo
  ''' attributes pair "Requisito" with three different second arguments on the same class.
  ''' </summary>
  <BaseNodeInfo("Requisito", "Requisito")>
  <BaseNodeInfo("Requisito", "Norma")>
  <BaseNodeInfo("Requisito", "norPericolo")>
  Public Class NodeOrderedRequisito
    Inherits NodeOrdered

#Region " Constructors & Initialization "

    ''' <summary>
    ''' A node made without data starts with numbering 0 and an empty separator, while Sync falls
    ''' back to 1 and "." for missing values.
    ''' </summary>
    Public Sub New()
      'Fields
      sDS = String.Empty
      iNumerazioneInterna = 0
      iNumerazioneInternaCopia = 0
      iTipoNumerazione = enTipoNumerazione.Automatica
      boCIPersonalizzato = False
      sSeparatore = String.Empty
      iScheda = 0
      sNormeRiferimento = String.Empty
      sIconStateScheda = String.Empty
      'Text
      Text = proGetText()
    End Sub

    Public Sub New(ByVal row As DataRow)
      MyBase.New(row)
    End Sub

    Public Sub New(ByVal rdr As DbDataReader)
      MyBase.New(rdr)
    End Sub

#End Region 'Constructors & Initialization

#Region " Properties "

    Public Overridable Property DS As String
      Get
        Return sDS
      End Get
      Set(value As String)
        sDS = value
      End Set
    End Property
    Private sDS As String

    Public Property NumerazioneInterna As Integer
      Get
        Return iNumerazioneInterna
      End Get
      Set(value As Integer)
        iNumerazioneInterna = value
      End Set
    End Property
    Private iNumerazioneInterna As Integer

    Public Property NumerazioneInternaCopia As Integer
      Get
        Return iNumerazioneInternaCopia
      End Get
      Set(value As Integer)
        iNumerazioneInternaCopia = value
      End Set
    End Property
    Private iNumerazioneInternaCopia As Integer

    Public Property TipoNumerazione As enTipoNumerazione
      Get
        Return iTipoNumerazione
      End Get
      Set(value As enTipoNumerazione)
        iTipoNumerazione = value
      End Set
    End Property
    Private iTipoNumerazione As enTipoNumerazione

    Public Property FlagCIPersonalizzato As Boolean
      Get
        Return boCIPersonalizzato
      End Get
      Set(value As Boolean)
        boCIPersonalizzato = value
      End Set
    End Property
    Private boCIPersonalizzato As Boolean

    Public Property Separatore As String
      Get
        Return sSeparatore
      End Get
      Set(value As String)
        sSeparatore = value
      End Set
    End Property
    Private sSeparatore As String

    Public Property Scheda As Integer
      Get
        Return iScheda
      End Get
      Set(value As Integer)
        iScheda = value
      End Set
    End Property
    Private iScheda As Integer

    Public Overridable Property NormeRiferimento As String
      Get
        Return sNormeRiferimento
      End Get
      Set(value As String)
        sNormeRiferimento = value
      End Set
    End Property
    Private sNormeRiferimento As String

    ''' <summary>
    ''' Gives CI unchanged unless CI is empty, the number is not personalized and the parent is also
    ''' a requirement node. In that case it converts its own number and prefixes the parent's full
    ''' number, recursing up the chain. An empty parent result or "ROOT" adds no prefix. Example:
    ''' parent "4.1", separator "." and converted number N give "4.1.N". A copy number above 0 then
    ''' appends a space and that copy number in lowercase adverb form.
    ''' </summary>
    Public ReadOnly Property CICompleto As String
      Get
        Dim sRet As String = CI
        Dim nOrderedParent As NodeOrderedRequisito = If(Parent IsNot Nothing AndAlso TypeOf Parent Is NodeOrderedRequisito,
                                                        CType(Parent, NodeOrderedRequisito), Nothing)
        If String.IsNullOrEmpty(sRet) AndAlso Not FlagCIPersonalizzato AndAlso nOrderedParent IsNot Nothing Then
          sRet = NodeOrdered.ConvertiNumerazione(Me.NumerazioneInterna, Me.TipoNumerazione)
          Dim sParentCICompleto As String = nOrderedParent.CICompleto
          If Not String.IsNullOrEmpty(sParentCICompleto) AndAlso Not sParentCICompleto = "ROOT" Then
            sRet = $"{sParentCICompleto}{Me.Separatore}{sRet}"
          End If
          If Me.NumerazioneInternaCopia > 0 Then
            sRet = $"{sRet} {NodeOrdered.ConvertiNumerazione(Me.NumerazioneInternaCopia, enTipoNumerazione.AvverbioNumeraleMinuscolo)}"
          End If
        End If
        Return sRet
      End Get
    End Property

    ''' <summary>
    ''' Example: CICompleto "4.1" and Titolo "Scope" give "4.1 - Scope"; an empty number shows only
    ''' the title, and an empty title shows only the number.
    ''' </summary>
    Protected Overrides Function proGetText() As String
      '
      Dim sRet As String = CICompleto
      '
      If String.IsNullOrEmpty(sRet) Then
        sRet = Titolo
      ElseIf Not String.IsNullOrEmpty(Titolo) Then
        sRet = $"{sRet} - {Titolo}"
      End If
      '
      Return sRet
    End Function

#End Region 'Properties

#Region " Relazioni "

    ''' <summary>
    ''' For a non-chapter, the value is computed once and kept in sIconStateScheda until the next
    ''' Sync clears it. If every sheet shares one icon state S, the result is "Req" &amp; S. Mixed
    ''' states give "ReqCon000", and no sheets give "ReqApp000". An empty icon on a leading child is
    ''' skipped, because the next child's icon then replaces it. Chapters, and any case that leaves
    ''' the cache empty, fall back to IconState.
    ''' </summary>
    Public ReadOnly Property IconStateScheda As String
      Get
        Dim sIconState As String = IconState
        If String.IsNullOrEmpty(sIconStateScheda) AndAlso Not IsCapitolo Then
          Dim colChildren = Schede
          If colChildren IsNot Nothing AndAlso colChildren.Count > 0 Then
            Dim sChildIcon As String = String.Empty
            For Each nChild In colChildren
              Dim sIcon = nChild.IconState
              If String.IsNullOrEmpty(sChildIcon) Then
                sChildIcon = sIcon
              Else
                If Not sChildIcon = sIcon Then
                  sChildIcon = "Con000"
                  Exit For
                End If
              End If
            Next
            sIconStateScheda = sChildIcon
          Else
            sIconStateScheda = "App000"
          End If
          sIconStateScheda = "Req" & sIconStateScheda
        End If
        If String.IsNullOrEmpty(sIconStateScheda) Then
          Return sIconState
        Else
          Return sIconStateScheda
        End If
      End Get
    End Property
    Private sIconStateScheda As String

    ''' <summary>
    ''' The first read builds a copy of this node from CurrentRow and wraps it in a BaseTreeModel
    ''' that shares the owning model's events. It throws if Model is Nothing or lacks
    ''' ITreeModelEventHelper. The model is also assigned to the copy, so reading the copy's own
    ''' ModelloRelazioni does not build a further copy.
    ''' </summary>
    Public Property ModelloRelazioni As ITreeModel
      Get
        If mModelloRelazioni Is Nothing Then
          nSelfCopy = New NodeOrderedRequisito(CurrentRow)
          mModelloRelazioni = New Models.BaseTreeModel(nSelfCopy, CType(Model, Events.ITreeModelEventHelper).Events)
          nSelfCopy.ModelloRelazioni = mModelloRelazioni
        End If
        Return mModelloRelazioni
      End Get
      Protected Set(value As ITreeModel)
        mModelloRelazioni = value
      End Set
    End Property
    Private nSelfCopy As NodeOrderedRequisito = Nothing
    Private mModelloRelazioni As ITreeModel = Nothing

    ''' <summary>
    ''' Set from the result of proGetChildrenRelazioni. It is reset by Sync and by the HasPericoli
    ''' setter so that the next read of Schede, Pericoli or Requisiti reloads the relations.
    ''' </summary>
    Private boGotRelazioni As Boolean = False

    ''' <summary>
    ''' Chapters never load relations, so for them this and the two properties below stay Nothing
    ''' unless loaded earlier.
    ''' </summary>
    Public ReadOnly Property Schede As Collections.ObjectModel.Collection(Of BaseNode)
      Get
        If Not boGotRelazioni AndAlso Me.IsCapitolo = False Then
          boGotRelazioni = proGetChildrenRelazioni()
        End If
        Return colSchede
      End Get
    End Property
    Private colSchede As ObjectModel.Collection(Of BaseNode) = Nothing

    Public ReadOnly Property Pericoli As Collections.ObjectModel.Collection(Of BaseNode)
      Get
        If Not boGotRelazioni AndAlso Me.IsCapitolo = False Then
          boGotRelazioni = proGetChildrenRelazioni()
        End If
        Return colPericoli
      End Get
    End Property
    Private colPericoli As ObjectModel.Collection(Of BaseNode) = Nothing

    Public ReadOnly Property Requisiti As Collections.ObjectModel.Collection(Of BaseNode)
      Get
        If Not boGotRelazioni AndAlso Me.IsCapitolo = False Then
          boGotRelazioni = proGetChildrenRelazioni()
        End If
        Return colRequisiti
      End Get
    End Property
    Private colRequisiti As ObjectModel.Collection(Of BaseNode) = Nothing

    ''' <summary>
    ''' Each read asks the model's OnCheckStateGetting. A missing row, a chapter, a Nothing result
    ''' or any exception yields EmptyNull. When Model is not an ITreeModelEventHelper, the last
    ''' stored value is returned.
    ''' </summary>
    Public Property CheckStatePericolo As enEnableDisableCheckState
      Get
        Try
          If CurrentRow IsNot Nothing Then
            If Not Me.IsCapitolo Then
              If Model IsNot Nothing AndAlso TypeOf Model Is ITreeModelEventHelper Then
                Dim e = CType(Model, ITreeModelEventHelper).OnCheckStateGetting(Me)
                If e IsNot Nothing Then
                  iCheckStatePericolo = e.CheckStateEnableDisable
                Else
                  iCheckStatePericolo = enEnableDisableCheckState.EmptyNull
                End If
              End If
            Else
              iCheckStatePericolo = enEnableDisableCheckState.EmptyNull
            End If
          Else
            iCheckStatePericolo = enEnableDisableCheckState.EmptyNull
          End If
        Catch ex As Exception
          iCheckStatePericolo = enEnableDisableCheckState.EmptyNull
        End Try
        Return iCheckStatePericolo
      End Get
      Set(value As enEnableDisableCheckState)
        Dim boEseguiAssegnazione As Boolean = True
        If Model IsNot Nothing AndAlso TypeOf Model Is ITreeModelEventHelper Then
          Dim nState = CheckState.Unchecked
          If value = enEnableDisableCheckState.CheckedExplicit Or value = enEnableDisableCheckState.EmptyNull Then
            nState = CheckState.Checked
          ElseIf value = enEnableDisableCheckState.Indeterminate Or value = enEnableDisableCheckState.EmptyToSave Then
            nState = CheckState.Indeterminate
          End If
          boEseguiAssegnazione = CType(Model, ITreeModelEventHelper).OnCheckStatePutting(Me, nState)
        End If
        If boEseguiAssegnazione Then
          If Not iCheckStatePericolo = value Then
            iCheckStatePericolo = value
            proNotifyModel()
          End If
        End If
      End Set
    End Property
    Private iCheckStatePericolo As enEnableDisableCheckState = enEnableDisableCheckState.EmptyNull

    ''' <summary>
    ''' Reading this may trigger a relation load through Pericoli. The result is CheckedExplicit
    ''' when at least one hazard exists, UncheckedExplicit when none exist, and EmptyNull for
    ''' chapters, rows without data or errors.
    ''' </summary>
    Public Property HasPericoli As enEnableDisableCheckState
      Get
        Dim nRet As enEnableDisableCheckState = enEnableDisableCheckState.UncheckedExplicit
        Try
          If CurrentRow IsNot Nothing Then
            If Not Me.IsCapitolo Then
              If Pericoli IsNot Nothing AndAlso Pericoli.Count > 0 Then
                nRet = enEnableDisableCheckState.CheckedExplicit
              Else
                nRet = enEnableDisableCheckState.UncheckedExplicit
              End If
            Else
              nRet = enEnableDisableCheckState.EmptyNull
            End If
          Else
            nRet = enEnableDisableCheckState.EmptyNull
          End If
        Catch ex As Exception
          nRet = enEnableDisableCheckState.EmptyNull
        End Try
        Return nRet
      End Get
      Set(value As enEnableDisableCheckState)
        boGotRelazioni = False
        proNotifyModel()
      End Set
    End Property

    ''' <summary>
    ''' Clears all three lists first so that items from an earlier load cannot remain. It then sorts
    ''' the relation model's root children by type into hazards, requirements and sheets, ignoring
    ''' any other type. A list stays Nothing, not empty, when no child of its kind exists. An
    ''' exception is swallowed and leaves whatever was added before it.
    ''' </summary>
    Protected Function proGetChildrenRelazioni() As Boolean
      Dim boRet As Boolean = False
      colSchede = Nothing
      colPericoli = Nothing
      colRequisiti = Nothing
      Try
        ' Reading ModelloRelazioni here may build the relation model, so its exceptions are caught
        ' by the Try below.
        Dim e = ModelloRelazioni.GetChildren(TreePath.Empty)
        If e IsNot Nothing Then
          For Each v In e
            If TypeOf v Is NodeOrderedPericolo Then
              If colPericoli Is Nothing Then
                colPericoli = New ObjectModel.Collection(Of BaseNode) From {CType(v, BaseNode)}
              Else
                colPericoli.Add(CType(v, BaseNode))
              End If
            ElseIf TypeOf v Is NodeOrderedRequisito Then
              If colRequisiti Is Nothing Then
                colRequisiti = New ObjectModel.Collection(Of BaseNode) From {CType(v, BaseNode)}
              Else
                colRequisiti.Add(CType(v, BaseNode))
              End If
            ElseIf TypeOf v Is NodeDocFTVRScheda Then
              If colSchede Is Nothing Then
                colSchede = New ObjectModel.Collection(Of BaseNode) From {CType(v, BaseNode)}
              Else
                colSchede.Add(CType(v, BaseNode))
              End If
            End If
          Next
        End If
      Catch ex As Exception
        boRet = False
      End Try
      Return boRet
    End Function

#End Region 'Relazioni

#Region " Override Properties "

    Public Overrides ReadOnly Property IsCapitolo As Boolean
      Get
        If GroupName = "CAP" Then
          Return True
        Else
          Return False
        End If
      End Get
    End Property

    Public Overrides ReadOnly Property IconState As String
      Get
        Dim sRet As String = String.Empty
        ' The group name is uppercased, so "cap" also matches here; every other group gets the
        ' requirement icon.
        Select Case GroupName.ToUpperInvariant
          Case "CAP"
            sRet = "CapOPE"
          Case Else
            'Di default il tipo requisito, che per ora è "App000".
            sRet = "ReqApp000"
        End Select
        Return sRet
      End Get
    End Property

    Public Overrides Property Parent As BaseNode
      Get
        Return MyBase.Parent
      End Get
      Set(value As BaseNode)
        ' Rebuilds Text only when the reference really changes, because CICompleto depends on the
        ' parent chain.
        If MyBase.Parent IsNot value Then
          MyBase.Parent = value
          Text = proGetText()
        End If
      End Set
    End Property

    Public Overrides ReadOnly Property IsLeaf As Boolean
      Get
        ' Example: NodoSX 5 and NodoDX 6 differ by 1, so the node is a leaf; NodoSX 5 and NodoDX
        ' 10 differ by 5, so it is not.
        Return (NodoDX - NodoSX) <= 1
      End Get
    End Property

#End Region 'Override Properties

#Region " Synchronization "

    ''' <summary>
    ''' Every column is optional: a missing or null column gets the default in its Else branch. The
    ''' fields are assigned only after the base Sync succeeds; otherwise the method returns False
    ''' and leaves them untouched.
    ''' </summary>
    Public Overrides Function Sync(ByVal row As DataRow) As Boolean
      Dim boRet As Boolean
      If MyBase.Sync(row) Then
        If row.Table.Columns.Contains("DS") AndAlso Not row.IsNull("DS") Then
          Me.DS = row("DS").ToString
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
          Me.Separatore = row("Separatore").ToString
        Else
          Me.Separatore = "."
        End If
        If row.Table.Columns.Contains("Scheda") AndAlso Not row.IsNull("Scheda") Then
          Me.Scheda = CInt(row("Scheda"))
        Else
          Me.Scheda = 0
        End If
        If row.Table.Columns.Contains("NormeRiferimento") AndAlso Not row.IsNull("NormeRiferimento") Then
          Me.NormeRiferimento = row("NormeRiferimento").ToString
        Else
          Me.NormeRiferimento = String.Empty
        End If
        ' Clearing the icon cache and the relation flag makes both be recomputed from the new
        ' data. Text is rebuilt last because it reads the numbering fields set above.
        sIconStateScheda = String.Empty
        'Per annullamento eventuale cache delle relazioni
        boGotRelazioni = False
        'Format Text depending data.
        Text = proGetText()
        boRet = True
      Else
        boRet = False
      End If
      Return boRet
    End Function

    ''' <summary>
    ''' Unlike the DataRow overload, this one reads every column by name, so the reader must expose
    ''' all of them. Values pass through BaseApp.NotNull with the same defaults that the row version
    ''' uses.
    ''' </summary>
    Public Overrides Function Sync(ByVal rdr As DbDataReader) As Boolean
      Dim boRet As Boolean
      If MyBase.Sync(rdr) Then
        Me.DS = CStr(BaseApp.NotNull(rdr("DS"), String.Empty))
        Me.NumerazioneInterna = CInt(BaseApp.NotNull(rdr("NumerazioneInterna"), 1))
        Me.NumerazioneInternaCopia = CInt(BaseApp.NotNull(rdr("NumerazioneInternaCopia"), 0))
        Me.TipoNumerazione = CType(CInt(BaseApp.NotNull(rdr("TipoNumerazione"), enTipoNumerazione.Automatica)), enTipoNumerazione)
        Me.FlagCIPersonalizzato = CBool(BaseApp.NotNull(rdr("flCIPersonalizzato"), False))
        Me.Separatore = CStr(BaseApp.NotNull(rdr("Separatore"), "."))
        Me.Scheda = CInt(BaseApp.NotNull(rdr("Scheda"), 0))
        Me.NormeRiferimento = CStr(BaseApp.NotNull(rdr("NormeRiferimento"), String.Empty))
        sIconStateScheda = String.Empty
        'Per annullamento eventuale cache delle relazioni
        boGotRelazioni = False
        'Format Text depending data.
        Text = proGetText()
        boRet = True
      Else
        boRet = False
      End If
      Return boRet
    End Function

#End Region 'Synchronization

  End Class

End Namespace
