Option Explicit On

Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Framework.UI.ucDBTreeView

''' <summary>
''' A chapter or section node whose text is its computed index plus title. The index, copy,
''' separator, numbering, title and CI setters refresh the text; Scheda, IsSYS, GruppoTematico,
''' Stato and IsLocked do not affect it.
''' </summary>
Public Class clNodoCartello
    Inherits dbTreeNode

    Dim gGuid As Guid = Nothing
    Dim iInnerIndex As Integer = 1
    Dim iInnerIndexCopy As Integer = 0
    Dim sSeparator As String = "."
    Dim iEnTipoNum As enTipoNumerazione = 0
    Dim sTitle As String = String.Empty
    Dim sCI As String = String.Empty
    Dim iScheda As Integer = 0
    Dim boSYS As Boolean = False
    Dim sGruppoTematico As String = String.Empty
    Dim sStato As String = String.Empty
    Dim boLocked As Boolean = False

    Public ReadOnly Property IsCapitolo As Boolean
        Get
            Dim boRitorno As Boolean = False
            ' Only the group "CAP" counts as a chapter.
            Select Case GroupName
                Case "CAP"
                    boRitorno = True
                Case Else
            End Select
            Return boRitorno
        End Get
    End Property

    Public ReadOnly Property SuggestedIconIndex As Integer
        Get
            Dim iRitorno As Integer = 0

            ' The icon follows the group: CAP 0, CA1 1, CA2 2, CA3 3, any other group 4.
            Select Case GroupName
                Case "CAP"
                    iRitorno = 0
                Case "CA1"
                    iRitorno = 1
                Case "CA2"
                    iRitorno = 2
                Case "CA3"
                    iRitorno = 3
                Case Else
                    iRitorno = 4
            End Select
            Return iRitorno
        End Get
    End Property
    ''' <summary>
    ''' ID univoco del nodo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GUID() As Guid
        Get
            Return gGuid
        End Get
        Set(ByVal value As Guid)
            gGuid = value
        End Set
    End Property
    ''' <summary>
    ''' Nodo padre dell'elemento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows ReadOnly Property Parent() As clNodoCartello
        Get
            Dim nRitorno As clNodoCartello = Nothing
            ' Returns Nothing when the base parent is missing or of another node type, so such
            ' a node is numbered as a root. This Shadows the base property, so code holding
            ' the node through its base type still sees the base parent.
            If ((MyBase.Parent) IsNot Nothing) AndAlso (TypeOf (MyBase.Parent) Is clNodoCartello) Then
                nRitorno = CType(MyBase.Parent, clNodoCartello)
            End If
            Return nRitorno
        End Get
    End Property
    ''' <summary>
    ''' Indice del nodo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property InnerIndex() As Integer
        Get
            Return iInnerIndex
        End Get
        Set(ByVal value As Integer)
            ' Renumbering drops any copy index, so the node loses its repeat form.
            iInnerIndex = value
            iInnerIndexCopy = 0
            UpdateText()
        End Set
    End Property
    ''' <summary>
    ''' Copia Dell'indice del nodo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property InnerIndexCopy() As Integer
        Get
            Return iInnerIndexCopy
        End Get
        Set(ByVal value As Integer)
            iInnerIndexCopy = value
            UpdateText()
        End Set
    End Property
    ''' <summary>
    ''' Separatore dell'indice (di default è il punto=.)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Separator() As String
        Get
            Return sSeparator
        End Get
        Set(ByVal value As String)
            sSeparator = value
            UpdateText()
        End Set
    End Property
    ''' <summary>
    ''' Tipo di numerazione dell'elemento (es. capitolo 1) vs (es. capitolo i)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TipoNumerazione() As enTipoNumerazione
        Get
            Return iEnTipoNum
        End Get
        Set(ByVal value As enTipoNumerazione)
            iEnTipoNum = value
            UpdateText()
        End Set
    End Property
    ''' <summary>
    ''' Titolo del nodo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Title() As String
        Get
            Return sTitle
        End Get
        Set(ByVal value As String)
            sTitle = value
            UpdateText()
        End Set
    End Property
    ''' <summary>
    ''' Indice completo dell'elemento (es. 1.1.4)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CI() As String
        Get
            Return sCI
        End Get
        Set(ByVal value As String)
            sCI = value
            UpdateText()
        End Set
    End Property
    ''' <summary>
    ''' Indica la scheda da aprire in topics
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Scheda() As Integer
        Get
            Return iScheda
        End Get
        Set(ByVal value As Integer)
            iScheda = value
        End Set
    End Property
    ''' <summary>
    ''' Indica se è il nodo speciale "Documenti"
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsSYS() As Boolean
        Get
            Return boSYS
        End Get
        Set(ByVal value As Boolean)
            boSYS = value
        End Set
    End Property
    ''' <summary>
    ''' indica il "Gruppo Tematico" al quale è associato il nodo
    ''' Es:
    '''     - Validazione dei Requisiti
    '''         - Test Piano
    '''         - Report Piano
    '''     
    '''     - Requisiti Tecnici
    '''         - Sicurezza
    '''         - Ergonomia
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GruppoTematico() As String
        Get
            Return sGruppoTematico
        End Get
        Set(ByVal value As String)
            sGruppoTematico = value
        End Set
    End Property
    ''' <summary>
    ''' Indica lo stato del nodo (IN LAVORAZIONE, IN ATTESA DI VERIFICA, DEFINITIVO, etc)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Stato() As String
        Get
            Return sStato
        End Get
        Set(ByVal value As String)
            sStato = value
        End Set
    End Property
    ''' <summary>
    ''' Segnala se il nodo è bloccato o meno (LETTURA SOLA)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsLocked() As Boolean
        Get
            Return boLocked
        End Get
        Set(ByVal value As Boolean)
            boLocked = value
        End Set
    End Property
    ''' <summary>
    ''' Restituisce il CompleteIndex dell'elemento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CompleteIndex() As String
        Get
            ' A non-empty CI overrides the computed index for this node and is returned
            ' trimmed. In VB a Nothing CI equals String.Empty, so it falls through to the
            ' computation.
            If (CI = String.Empty) Then
                Dim sRitorno As String = String.Empty
                If Parent IsNot Nothing Then
                    ' This recurses up to the first ancestor that is not a clNodoCartello. The
                    ' parent's separator, not this node's, joins the parts, and a parent's
                    ' non-empty CI replaces everything above it.
                    sRitorno = Parent.CompleteIndex & Parent.Separator & ConvertiAraboIn(InnerIndex)
                Else
                    sRitorno = ConvertiAraboIn(InnerIndex)
                End If
                ' Any nonzero copy index, negative included, counts as True here and appends
                ' the Latin repeat form. E.g. under parent "1" with separator ".", index 3 and
                ' copy 2 give "1.3 bis" when the numbering prints digits.
                If (InnerIndexCopy) Then
                    sRitorno &= " " & ConvertiAraboIn(InnerIndexCopy, enTipoNumerazione.AvverbioNumeraleMinuscolo)
                End If

                Return sRitorno
            Else
                Return CI.Trim
            End If
        End Get
    End Property
    ''' <summary>
    ''' Testo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property Text() As String
        Get
            ' Recomputed on every read, so it can differ from MyBase.Text until UpdateText
            ' runs.
            Dim sRitorno As String = String.Empty

            sRitorno = CompleteIndex
            ' The computed index is never empty, so the title alone appears only when CI holds
            ' just spaces.
            If (Not String.IsNullOrEmpty(sRitorno)) And (Not String.IsNullOrEmpty(Title)) Then
                sRitorno = sRitorno & " - " & Title
            ElseIf (String.IsNullOrEmpty(sRitorno)) Then
                sRitorno = Title
            End If

            Return sRitorno
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Metodo per l'aggiornamento del testo del nodo (Ctrl_Polla del tree del documento)
    ''' visto che "iInnerIndex" è pubblica può essere modificata direttamente dall'esterno
    ''' per evitare doppi accessi come in POLLA lo facciamo mettendo qui la roba.
    ''' (Facendo la ConvertiInNumeroArabo di iInnerIndex e di iInnerIndexCopy)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateText()
        Dim sRitorno As String = String.Empty

        sRitorno = CompleteIndex
        If (Not String.IsNullOrEmpty(sRitorno)) And (Not String.IsNullOrEmpty(Title)) Then
            sRitorno = sRitorno & " - " & Title
        ElseIf (String.IsNullOrEmpty(sRitorno)) Then
            sRitorno = Title
        End If
        ' Stores the result through the setter into MyBase.Text. Only this node is refreshed:
        ' children whose index derives from this one keep their old text until their own
        ' UpdateText runs.
        Text = sRitorno
    End Sub
    ''' <summary>
    ''' Funzione di conversione di un numero arabo nel rispettivo valore romano base
    ''' </summary>
    ''' <returns>"iNumeroArabo" trasformato in rom</returns>
    ''' <remarks></remarks>
    Public Function ConvertiAraboIn(ByVal iNumeroArabo As Integer, ByVal iConversione As enTipoNumerazione) As String
        Dim sRitorno As String = String.Empty

        ' Negative values are numbered by their magnitude. Integer.MinValue has no positive
        ' counterpart and makes Math.Abs throw OverflowException.
        iNumeroArabo = Math.Abs(iNumeroArabo)
        If (iNumeroArabo > 0) Then
            ' *** 20140718 ***
            Select Case iConversione
                Case enTipoNumerazione.AlfabetoMinuscolo
                    sRitorno = priConv123abc(iNumeroArabo)
                Case enTipoNumerazione.RomanoMinuscolo
                    sRitorno = priConv123iii(iNumeroArabo)
                Case enTipoNumerazione.AvverbioNumeraleMinuscolo
                    sRitorno = priConv123bis(iNumeroArabo)
                Case enTipoNumerazione.AlfabetoMaiuscolo
                    ' The upper-case types reuse the lower-case conversion, e.g. 4 gives "IV"
                    ' and 2 gives "BIS".
                    sRitorno = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.AlfabetoMinuscolo).ToUpper
                Case enTipoNumerazione.RomanoMaiuscolo
                    sRitorno = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.RomanoMinuscolo).ToUpper
                Case enTipoNumerazione.AvverbioNumeraleMaiuscolo
                    sRitorno = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.AvverbioNumeraleMinuscolo).ToUpper
                Case Else
                    ' Types not listed above return the plain digits, converted to String on
                    ' return.
                    Return iNumeroArabo
            End Select
            ' *** 20140718 ***
        Else
            ' Zero prints "0" for every numbering type.
            sRitorno = "0"
        End If

        Return sRitorno
    End Function
    ''' <summary>
    ''' Funzione di conversione di un numero arabo nel rispettivo valore specificato in  iTipoConversione
    ''' </summary>
    ''' <returns>"iNumeroArabo" trasformato in rom</returns>
    ''' <remarks></remarks>
    Public Function ConvertiAraboIn(ByVal iNumeroArabo As Object) As String
        ' Uses this node's own numbering type. CInt rounds fractional values to even and turns
        ' Nothing into 0, which prints "0".
        Return ConvertiAraboIn(CInt(iNumeroArabo), TipoNumerazione)
    End Function
    ''' <summary>
    ''' Funzione di conversione di un numero arabo nel rispettivo valore romano (lettere minuscole)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function priConv123abc(ByVal iNumeroArabo As Integer) As String
        Dim sRitorno As String = String.Empty
        Dim iASC As Integer = 96
        ' Values 1 to 26 give "a" to "z"; 27 gives "aa" and 28 gives "ab".
        Dim iRestoN As Integer = (iNumeroArabo - 1) \ 26                    'Per conoscere il numero di "a" da inserire
        Dim iRestoC As Integer = iNumeroArabo - (iRestoN * 26)              'Per sapere quante "z" scrivere oppure quale carattere scrivere
        If (iRestoN > 0) Then
            sRitorno = StrDup(iRestoN, "a") & Chr(iRestoC + iASC)           'Per aggiungere il carattere calcolato alla fine delle "a"
        Else
            sRitorno = Chr(iRestoC + iASC)                                  'Per aggiornare l'alfabeto in base al numero calcolato
        End If

        Return sRitorno
    End Function
    ''' <summary>
    ''' Funzione di conversione di un numero arabo nel rispettivo valore romano
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function priConv123iii(ByVal iNumeroArabo As Integer) As String
        Dim sRitorno As String = String.Empty
        ' Counts are taken greedily from 1000 down to 5, then subtractive pairs are written
        ' where a count is 4. E.g. 1994 gives iM 1, iD 1, iC 4, iL 1, iX 4 and remainder 4,
        ' producing "mcmxciv"; values above 3999 repeat "m".
        Dim iRestoD As Integer = iNumeroArabo

        'Per conoscere le "m" da inserire
        Dim iM As Integer = iRestoD \ 1000
        iRestoD = iRestoD - (iM * 1000)
        'Per conoscere le "d" da inserire
        Dim iD As Integer = iRestoD \ 500
        iRestoD = iRestoD - (iD * 500)
        'Per conoscere le "c" da inserire
        Dim iC As Integer = iRestoD \ 100
        iRestoD = iRestoD - (iC * 100)
        'Per conoscere le "l" da inserire
        Dim iL As Integer = iRestoD \ 50
        iRestoD = iRestoD - (iL * 50)
        'Per conoscere le "x" da inserire
        Dim iX As Integer = iRestoD \ 10
        iRestoD = iRestoD - (iX * 10)
        'Per conoscere le "v" da inserire
        Dim iV As Integer = iRestoD \ 5
        iRestoD = iRestoD - (iV * 5)

        'Inserimento "m"
        sRitorno = StrDup(iM, "m")
        'Inserimento "cdm"
        If (iC = 4) Then
            If (iD = 1) Then
                sRitorno &= "cm"
            Else
                sRitorno &= "cd"
            End If
        Else
            sRitorno &= StrDup(iD, "d") & StrDup(iC, "c")
        End If
        'Inserimento "xlc"
        If (iX = 4) Then
            If (iL = 1) Then
                sRitorno &= "xc"
            Else
                sRitorno &= "xl"
            End If
        Else
            sRitorno &= StrDup(iL, "l") & StrDup(iX, "x")
        End If
        'Inserimento "ivx"
        If (iRestoD = 4) Then
            If (iV = 1) Then
                sRitorno &= "ix"
            Else
                sRitorno &= "iv"
            End If
        Else
            sRitorno &= StrDup(iV, "v") & StrDup(iRestoD, "i")
        End If

        Return sRitorno
    End Function
    ''' <summary>
    ''' Funzione di conversione di un numero arabo nel corrispondente multiplo romano
    '''	istituito da Giulio Cesare
    ''' </summary>
    ''' <param name="iNumeroArabo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function priConv123bis(ByVal iNumeroArabo As Integer) As String
        Dim sUnita As String() = {"semel", "bis", "ter", "quater", "quinquies", "sexies", "septies", "octies", "novies"}
        Dim sUnitaComposte As String() = {"un", "duo", "ter", "quater", "quinquies", "sexies", "septies", "octies", "novies"}
        Dim sDecine As String() = {"decies", "vicies", "tricies", "quadragies", "quinquagies", "sexagies", "septuagies", "octogies", "nonagies"}
        Dim sCentinaia As String() = {"centies", "ducenties", "trecenties", "quadrigenties", "quingenties", "sescenties", "septigenties", "octigenties", "nonigenties"}
        Dim sRitorno As String = String.Empty

        ' 1 to 9 use the simple forms "semel" to "novies". 10 to 999 join units, tens and
        ' hundreds in that order, e.g. 11 gives "undecies", 23 "tervicies", 105
        ' "quinquiescenties".
        If (iNumeroArabo >= 1) And (iNumeroArabo <= 9) Then
            sRitorno = sUnita(iNumeroArabo - 1)
        ElseIf (iNumeroArabo >= 10) And (iNumeroArabo <= 999) Then
            Dim iNumero As Integer = iNumeroArabo
            Dim iC As Integer = iNumero \ 100
            iNumero = iNumero - (iC * 100)
            Dim iD As Integer = iNumero \ 10
            iNumero = iNumero - (iD * 10)
            If (iNumero >= 1) And (iNumero <= 9) Then
                sRitorno = sUnitaComposte(iNumero - 1)
            End If

            If (iD >= 1) And (iD <= 9) Then
                sRitorno = sRitorno & sDecine(iD - 1)
            End If

            If (iC >= 1) And (iC <= 9) Then
                sRitorno = sRitorno & sCentinaia(iC - 1)
            End If
        Else
            ' Values from 1000 up print as digits followed by "°", e.g. "1000°".
            sRitorno = CStr(iNumeroArabo) & "°"
        End If

        Return sRitorno
    End Function
    Public Function DuplicateNode() As clNodoCartello
        ' An empty GUID and an empty group give fresh GUIDs throughout and keep the source
        ' topic groups.
        Return DuplicateNode(Guid.Empty, String.Empty)
    End Function
    Public Function DuplicateNode(ByVal gNewGuid As Guid) As clNodoCartello
        Return DuplicateNode(gNewGuid, String.Empty)
    End Function
    Public Function DuplicateNode(ByVal sNuovaRaccolta As String) As clNodoCartello
        Return DuplicateNode(Guid.Empty, sNuovaRaccolta)
    End Function
    Public Function DuplicateNode(ByVal gNewGuid As Guid, sNuovaRaccolta As String) As clNodoCartello
        Return priDuplicateMe(gNewGuid, sNuovaRaccolta, Me)
    End Function
    Private Function priDuplicateMe(ByVal gNewGuid As Guid, sNuovaRaccolta As String, ByVal nNodoOrigine As clNodoCartello) As clNodoCartello
        ' The copy is built while it is detached from any tree. Each UpdateText fired by the
        ' assignments below sees no parent, so the text holds only the node's own index, e.g.
        ' "3 - Title" rather than "1.3 - Title". Call UpdateText on every copied node after
        ' the copy is inserted in a tree.
        Dim nRitorno As New clNodoCartello

        ' An empty GUID requests a fresh one. The node Name is always the GUID string.
        nRitorno.GUID = If(gNewGuid = Guid.Empty, Guid.NewGuid, gNewGuid)
        nRitorno.Name = nRitorno.GUID.ToString
        nRitorno.GroupName = nNodoOrigine.GroupName
        nRitorno.Value = nNodoOrigine.Value
        nRitorno.BackColor = nNodoOrigine.BackColor
        nRitorno.Checked = nNodoOrigine.Checked
        nRitorno.CI = nNodoOrigine.CI
        nRitorno.ImageIndex = nNodoOrigine.ImageIndex
        nRitorno.SelectedImageIndex = nNodoOrigine.SelectedImageIndex
        nRitorno.StateImageIndex = nNodoOrigine.StateImageIndex
        ' Tag and Value are assigned, not cloned, so a reference-type payload is shared
        ' between source and copy.
        nRitorno.Tag = nNodoOrigine.Tag
        nRitorno.Title = nNodoOrigine.Title
        nRitorno.ToolTipText = nNodoOrigine.ToolTipText
        ' 20090213: attributi specifici
        nRitorno.InnerIndex = nNodoOrigine.InnerIndex
        nRitorno.InnerIndexCopy = nNodoOrigine.InnerIndexCopy
        nRitorno.Scheda = nNodoOrigine.Scheda
        nRitorno.Separator = nNodoOrigine.Separator
        nRitorno.TipoNumerazione = nNodoOrigine.TipoNumerazione
        nRitorno.IsSYS = nNodoOrigine.IsSYS
        ' A non-empty sNuovaRaccolta replaces the topic group on the copy and, passed down the
        ' recursion, on all its descendants. IsLocked is not copied, so every copied node
        ' starts unlocked.
        nRitorno.GruppoTematico = If(String.IsNullOrEmpty(sNuovaRaccolta), nNodoOrigine.GruppoTematico, sNuovaRaccolta)
        nRitorno.Stato = nNodoOrigine.Stato

        If nNodoOrigine.Nodes.Count > 0 Then
            ' Every child must be a clNodoCartello, otherwise the loop cast throws
            ' InvalidCastException.
            For Each nNodoFiglio As clNodoCartello In nNodoOrigine.Nodes
                ' With an empty GUID every copied node gets a fresh one. With a given GUID
                ' only the copy root takes it, and each copied child keeps its source child's
                ' GUID and the Name built from it.
                If gNewGuid = Guid.Empty Then
                    nRitorno.Nodes.Add(priDuplicateMe(gNewGuid, sNuovaRaccolta, nNodoFiglio))
                Else
                    nRitorno.Nodes.Add(priDuplicateMe(nNodoFiglio.GUID, sNuovaRaccolta, nNodoFiglio))
                End If
            Next
        End If
        Return nRitorno
    End Function
End Class
