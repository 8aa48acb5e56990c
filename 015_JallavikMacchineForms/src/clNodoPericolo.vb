' A tree node that shows a computed index followed by a title, classified by GroupName codes.
' CompleteIndex builds the index on demand. It walks up the Parent chain and formats each level's
' InnerIndex with that level's TipoNumerazione: decimal, letters, Roman numerals or Latin numeral
' adverbs, through the private converters. A non-empty CI replaces the generated index. Setters of
' the values that feed the label call UpdateText, which writes the result into the base node's
' Text. DuplicateNode deep-copies a node and its subtree, with new or reused GUIDs and an optional
' new GruppoTematico.
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Framework.UI

Public Class clNodoPericolo
    Inherits Framework.UI.ucDBTreeView.dbTreeNode

    Private gGuid As Guid = Nothing
    ''' <summary>
    ''' Own position among siblings, starting at 1. It is used only when the index is generated
    ''' automatically.
    ''' </summary>
    Private iInnerIndex As Integer = 1
    ''' <summary>
    ''' Copy ordinal appended to the automatic index; 0 means no suffix.
    ''' </summary>
    Private iInnerIndexCopy As Integer = 0
    ''' <summary>
    ''' This node's own index does not use it. It goes between this node's index and each child's
    ''' number when a child builds its index.
    ''' </summary>
    Private sSeparator As String = "."
    ''' <summary>
    ''' Starts at the enum's zero value. Any value that ConvertiAraboIn does not match gives plain
    ''' decimal digits.
    ''' </summary>
    Private iEnTipoNum As enTipoNumerazione = Nothing
    Private sTitle As String = String.Empty
    ''' <summary>
    ''' Fixed index text. When empty, CompleteIndex generates the index from InnerIndex and the
    ''' parents.
    ''' </summary>
    Private sCI As String = String.Empty
    Private iScheda As Integer = 0
    Private boSYS As Boolean = False
    Private sGruppoTematico As String = String.Empty
    Private sStato As String = String.Empty
    Private boLocked As Boolean = False

    Public ReadOnly Property IsCapitolo As Boolean
        Get
            Dim capitolo As Boolean = False

            ' True only for GroupName "CAP"; every other value gives False.
            Select Case GroupName
                Case "CAP"
                    capitolo = True
                Case Else
                    capitolo = False
            End Select

            Return capitolo
        End Get
    End Property
    Public ReadOnly Property SuggestedIconIndex As Integer
        Get
            Dim iIconIndex As Integer = 0

            ' Maps the known group codes to image slots 0 to 3, and all other codes share slot 4.
            ' Nothing in this class assigns ImageIndex from it.
            Select Case GroupName

                Case "CAP"
                    iIconIndex = 0
                Case "PER"
                    iIconIndex = 1
                Case "PEV"
                    iIconIndex = 2
                Case "PES"
                    iIconIndex = 3
                Case Else
                    iIconIndex = 4
            End Select

            Return iIconIndex
        End Get
    End Property
    Public Property GUID As Guid
        Get
            Return gGuid
        End Get
        Set(value As Guid)
            gGuid = value
        End Set
    End Property
    Public ReadOnly Property Parent As clNodoPericolo
        Get
            Dim oNode As clNodoPericolo = Nothing
            ' A missing parent, or a parent of another node type, yields Nothing. CompleteIndex
            ' then treats this node as top level.
            If MyBase.Parent IsNot Nothing Then
                If TypeOf MyBase.Parent Is clNodoPericolo Then
                    oNode = MyBase.Parent
                End If
            End If
            Return oNode
        End Get
    End Property
    Public Property InnerIndex As Integer
        Get
            Return iInnerIndex
        End Get
        Set(value As Integer)
            ' Resetting the copy ordinal means renumbering a node drops its copy suffix.
            iInnerIndex = value
            iInnerIndexCopy = 0
            ' Only this node's label is refreshed. Descendants whose automatic index includes this
            ' number keep their old text until their own UpdateText runs.
            UpdateText()
        End Set
    End Property
    Public Property InnerIndexCopy As Integer
        Get
            Return iInnerIndexCopy
        End Get
        Set(value As Integer)
            iInnerIndexCopy = value
            UpdateText()
        End Set
    End Property
    Public Property Separator As String
        Get
            Return sSeparator
        End Get
        Set(value As String)
            ' The separator appears only in the children's indexes, yet only this node is
            ' refreshed here.
            sSeparator = value
            UpdateText()
        End Set
    End Property
    Public Property TipoNumerazione As enTipoNumerazione
        Get
            Return iEnTipoNum
        End Get
        Set(value As enTipoNumerazione)
            iEnTipoNum = value
            UpdateText()
        End Set
    End Property
    Public Property Title As String
        Get
            Return sTitle
        End Get
        Set(value As String)
            sTitle = value
            UpdateText()
        End Set
    End Property
    Public Property CI As String
        Get
            Return sCI
        End Get
        Set(value As String)
            sCI = value
            UpdateText()
        End Set
    End Property
    Public Property Scheda As Integer
        Get
            Return iScheda
        End Get
        Set(value As Integer)
            ' Scheda, IsSYS, GruppoTematico, Stato and IsLocked do not feed the label, so their
            ' setters skip UpdateText.
            iScheda = value
        End Set
    End Property
    Public Property IsSYS As Boolean
        Get
            Return boSYS
        End Get
        Set(value As Boolean)
            boSYS = value
        End Set
    End Property
    Public Property GruppoTematico As String
        Get
            Return sGruppoTematico
        End Get
        Set(value As String)
            sGruppoTematico = value
        End Set
    End Property
    Public Property Stato As String
        Get
            Return sStato
        End Get
        Set(value As String)
            sStato = value
        End Set
    End Property
    Public Property IsLocked As Boolean
        Get
            Return boLocked
        End Get
        Set(value As Boolean)
            boLocked = value
        End Set
    End Property
    Public ReadOnly Property CompleteIndex As String
        Get
            Dim si As String

            'Se non è diversamente specificato, si suppone una numerazione automatica
            'e quindi l'indice viene generato automaticamente
            '
            If CI = String.Empty Then
                '
                Dim sParentCI As String = String.Empty
                ' Each read recomputes the whole ancestor chain. An ancestor with a fixed CI stops
                ' the walk, and its trimmed CI becomes the prefix.
                If Parent IsNot Nothing Then
                    ' The parent's separator, not this node's, goes between the parent's index and
                    ' this node's own number. Each level formats its number with its own
                    ' TipoNumerazione. For example, a parent "2" with separator "." and a child
                    ' with InnerIndex 3 and AlfabetoMinuscolo numbering gives "2.c".
                    sParentCI = Parent.CompleteIndex & Parent.Separator & ConvertiAraboIn(InnerIndex)
                Else
                    ' Top-level node: the index is just its own number, e.g. InnerIndex 2 with
                    ' RomanoMaiuscolo gives "II".
                    sParentCI = ConvertiAraboIn(InnerIndex)
                End If
                '
                If InnerIndexCopy <> 0 Then
                    ' The copy suffix is always AvverbioNumeraleMinuscolo style, whatever TipoNumerazione
                    ' says, and is joined with a space: "2.c" with InnerIndexCopy 2 gives "2.c
                    ' bis".
                    sParentCI &= " " & ConvertiAraboIn(InnerIndexCopy, enTipoNumerazione.AvverbioNumeraleMinuscolo)
                End If
                '
                si = sParentCI
            Else
                ' A fixed CI ignores InnerIndex, InnerIndexCopy and the parents, so " 4A " gives
                ' "4A" even on a copy.
                si = CI.Trim()
            End If

            Return si
        End Get
    End Property
    Public Property Text As String
        Get
            ' The getter rebuilds the label from CompleteIndex and Title instead of reading the
            ' stored text. The setter only writes the base Text.
            Dim sTesto As String = String.Empty

            sTesto = CompleteIndex
            '
            If Not String.IsNullOrEmpty(sTesto) And Not String.IsNullOrEmpty(Title) Then
                ' With both present the label is index, " - ", title, e.g. "2.c - Valvole".
                sTesto &= " - " & Title
                '
            ElseIf String.IsNullOrEmpty(sTesto) Then

                ' With no index the title stands alone. With an index and no title, the index
                ' stands alone.
                sTesto = Title
            End If

            Return sTesto

        End Get
        Set(value As String)
            MyBase.Text = value
        End Set
    End Property

    Public Sub UpdateText()
        ' Builds the same label as the Text getter and stores it through the Text setter, which is
        ' what puts it into MyBase.Text. The two formatting blocks must be kept in step.
        Dim sText As String = String.Empty

        sText = CompleteIndex
        '
        If Not String.IsNullOrEmpty(sText) And Not String.IsNullOrEmpty(Title) Then
            sText &= " - " & Title
            '
        ElseIf String.IsNullOrEmpty(sText) Then

            sText = Title
        End If

        Text = sText
    End Sub
    Public Function ConvertiAraboIn(iNumeroArabo As Integer, iConversione As enTipoNumerazione) As String
        Dim sr As String = String.Empty
        ' The sign is dropped, so -3 and 3 format alike, and 0 gives "0" in every style. Math.Abs
        ' throws OverflowException for Integer.MinValue.
        iNumeroArabo = Math.Abs(iNumeroArabo)

        If iNumeroArabo > 0 Then

            Select Case iConversione

                Case Macchine.Core.UI.enTipoNumerazione.AlfabetoMinuscolo
                    sr = priConv123abc(iNumeroArabo)
                Case Macchine.Core.UI.enTipoNumerazione.AlfabetoMaiuscolo
                    ' Uppercase styles run the lowercase converter and upper-case its result, e.g.
                    ' 28 gives "ab", then "AB".
                    sr = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.AlfabetoMinuscolo).ToUpper
                Case Macchine.Core.UI.enTipoNumerazione.RomanoMinuscolo
                    sr = priConv123iii(iNumeroArabo)
                Case Macchine.Core.UI.enTipoNumerazione.RomanoMaiuscolo
                    sr = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.RomanoMinuscolo).ToUpper
                Case Macchine.Core.UI.enTipoNumerazione.AvverbioNumeraleMinuscolo
                    sr = priConv123bis(iNumeroArabo)
                Case Macchine.Core.UI.enTipoNumerazione.AvverbioNumeraleMaiuscolo
                    sr = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.AvverbioNumeraleMinuscolo).ToUpper
                Case Else
                    ' The implicit Integer-to-String conversion gives the decimal digits.
                    sr = iNumeroArabo
            End Select

        Else
            sr = "0"
        End If

        Return sr

    End Function
    ''' <summary>
    ''' The untyped parameter is Object and is converted to Integer on the call. It applies this
    ''' node's own TipoNumerazione, which CompleteIndex relies on at each level.
    ''' </summary>
    Public Function ConvertiAraboIn(iNumeroArabo) As String
        Return ConvertiAraboIn(iNumeroArabo, TipoNumerazione)
    End Function
    Private Function priConv123abc(iNumeroArabo As Integer) As String
        Dim sr As String = String.Empty
        Dim iLowOffset As Integer = 96

        ' Indexes 1 to 26 map to "a" to "z" (Chr 97 to 122). From 27 on, one "a" is prepended per
        ' full block of 26 before the last letter: 27 gives "aa", 28 gives "ab", 52 gives "az",
        ' 53 gives "aaa".
        Dim iMultiplo As Integer = (iNumeroArabo - 1) \ 26
        ' Because iMultiplo uses n - 1, iRestante stays between 1 and 26. So 26 gives iMultiplo 0
        ' and iRestante 26, which is "z".
        Dim iRestante As Integer = iNumeroArabo - (iMultiplo * 26)
        '
        If iMultiplo > 0 Then
            'Multipli di 26
            '

            sr = StrDup(iMultiplo, "a") & Chr(iRestante + iLowOffset)

        Else
            sr = Chr(iRestante + iLowOffset)
        End If

        Return sr

    End Function
    Private Function priConv123iii(iNumeroArabo As Integer) As String
        'im - cm - cd - d - cd - c  - xc - xl - l - lx - x  - ix  - iv  - v  - vi - i
        '1000   900  400  500  100  90   40   50   10  9    5  4  -
        Dim sr As String = String.Empty

        ' Greedy breakdown: each half step (500, 50, 5) is taken before its unit. So the hundreds,
        ' tens and ones counts stay at most 4, and a count of 4 signals a subtractive pair.
        Dim tot As Integer = iNumeroArabo
        ' Thousands have no cap, so 4000 gives "mmmm".
        Dim iM1000 As Integer = tot \ 1000
        tot -= iM1000 * 1000
        '
        Dim iD500 As Integer = tot \ 500
        tot -= iD500 * 500
        '
        Dim iC100 As Integer = tot \ 100
        tot -= iC100 * 100
        '
        Dim iL50 As Integer = tot \ 50
        tot -= iL50 * 50
        '
        Dim iX10 As Integer = tot \ 10
        tot -= iX10 * 10
        '
        Dim iV5 As Integer = tot \ 5
        tot -= iV5 * 5
        '
        sr = StrDup(iM1000, "m")

        ' Four hundreds with a five hundred make 900 ("cm"), and without it 400 ("cd"). Tens and
        ' ones use the same test. Trace 1994: m 1, d 1, c 4, l 1, x 4, v 0, ones 4, giving
        ' "mcmxciv".
        If iC100 = 4 Then
            'cm
            If iD500 = 1 Then
                sr &= "cm"
                'cd
            Else
                sr &= "cd"
            End If

        Else
            sr = sr & StrDup(iD500, "d") & StrDup(iC100, "c")

        End If
        '
        If iX10 = 4 Then
            'xc
            If iL50 = 1 Then
                sr &= "xc"
                'xl
            Else
                sr &= "xl"
            End If

        Else
            sr = sr & StrDup(iL50, "l") & StrDup(iX10, "x")

        End If
        '
        If tot = 4 Then
            'ix
            If iV5 = 1 Then
                sr &= "ix"
                'iv
            Else
                sr &= "iv"
            End If

        Else
            ' The ones left here are at most 3, e.g. 8 gives v 1 and tot 3, which is "viii".
            sr = sr & StrDup(iV5, "v") & StrDup(tot, "i")

        End If
        '
        Return sr
    End Function
    Private Function priConv123bis(iNumeroArabo As Integer) As String
        'semel, bis (due volte, davvero),ter (tre volte, davvero),
        'quater (quattro volte, davvero),quinquies (cinque volte, davvero),
        'sexies,septies,octies,novies
        '
        Dim sr As String = String.Empty
        '
        Dim aGruppo1 As String() = {"semel",
                                    "bis",
                                    "ter",
                                    "quater",
                                    "quinquies",
                                    "sexies",
                                    "septies",
                                    "octies",
                                    "novies"}

        ' Units inside compound numbers use these forms instead of aGruppo1, so 11 gives
        ' "undecies" and 12 gives "duodecies".
        Dim aGruppo1Unita As String() = {"un",
                                         "duo",
                                         "ter",
                                         "quater",
                                         "quinquies",
                                         "sexies",
                                         "septies",
                                         "octies",
                                         "novies"}

        'decies (volte dieci, dieci, davvero), vicies, tricies, quadragies, quinquagies, sexagies, septuagies, octogies, nonagies,
        Dim aGruppo2 As String() = {"decies",
                                    "vicies",
                                    "tricies",
                                    "quadragies",
                                    "quinquagies",
                                    "sexagies",
                                    "septuagies",
                                    "octogies",
                                    "nonagies"}
        'centies (volte cento, cento, davvero), ducenties, trecenties, quadrigenties, quingenties, sescenties, septigenties, octigenties, nonigenties.
        Dim aGruppo3 As String() = {"centies",
                                    "ducenties",
                                    "trecenties",
                                    "quadrigenties",
                                    "quingenties",
                                    "sescenties",
                                    "septigenties",
                                    "octigenties",
                                    "nonigenties"}

        ' 1 to 9 use the standalone forms, so 1 gives "semel" and 2 gives "bis".
        If iNumeroArabo >= 1 And iNumeroArabo <= 9 Then

            sr = aGruppo1(iNumeroArabo - 1)

        ElseIf iNumeroArabo >= 10 And iNumeroArabo <= 999 Then

            ' 10 to 999 join units, then tens, then hundreds with no spaces. So 13 gives "ter" +
            ' "decies" = "terdecies" and 123 gives "terviciescenties". A zero digit adds nothing,
            ' so 20 gives "vicies".
            Dim tot As Integer = iNumeroArabo
            '
            Dim iC As Integer = tot \ 100
            tot -= iC * 100
            '
            Dim iD As Integer = tot \ 10
            tot -= iD * 10

            If tot >= 1 And tot <= 9 Then
                sr = aGruppo1Unita(tot - 1)

            End If

            If iD >= 1 And iD <= 9 Then
                sr &= aGruppo2(iD - 1)

            End If

            If iC >= 1 And iC <= 9 Then
                sr &= aGruppo3(iC - 1)

            End If

        Else
            ' From 1000 up the result is the digits followed by "°", e.g. 1000 gives "1000°".
            sr = iNumeroArabo & "°"

        End If

        Return sr

    End Function
    Public Function DuplicateNode() As clNodoPericolo
        ' Guid.Empty means every copy gets a fresh GUID. An empty name means each copy keeps its
        ' source's GruppoTematico. The overloads only choose these defaults.
        Return DuplicateNode(Guid.Empty, String.Empty)
    End Function
    Public Function DuplicateNode(gNewGuid As Guid) As clNodoPericolo
        Return DuplicateNode(gNewGuid, String.Empty)
    End Function
    Public Function DuplicateNode(sNuovaRaccolta As String) As clNodoPericolo
        Return DuplicateNode(Guid.Empty, sNuovaRaccolta)
    End Function
    Public Function DuplicateNode(gNewGuid As Guid, sNuovaRaccolta As String) As clNodoPericolo
        Return priDuplicateMe(gNewGuid, sNuovaRaccolta, Me)
    End Function
    ''' <summary>
    ''' Copies one node, then recurses into its children. The new node has no parent while the
    ''' setters below run, so their UpdateText calls compute the label as for a top-level node.
    ''' Nothing here recomputes it after a copy is added under its parent.
    ''' </summary>
    Private Function priDuplicateMe(gNewGuid As Guid, sNuovaRaccolta As String, nNodoOrigine As clNodoPericolo) As clNodoPericolo

        Dim nNodo As New clNodoPericolo
        '
        nNodo.GUID = If(gNewGuid = Guid.Empty, Guid.NewGuid, gNewGuid)
        '
        nNodo.Name = nNodo.GUID.ToString
        nNodo.GroupName = nNodoOrigine.GroupName
        nNodo.Value = nNodoOrigine.Value
        nNodo.BackColor = nNodoOrigine.BackColor
        nNodo.Checked = nNodoOrigine.Checked
        nNodo.CI = nNodoOrigine.CI
        nNodo.ImageIndex = nNodoOrigine.ImageIndex
        nNodo.SelectedImageIndex = nNodoOrigine.SelectedImageIndex
        nNodo.StateImageIndex = nNodoOrigine.StateImageIndex
        nNodo.Tag = nNodoOrigine.Tag
        nNodo.Title = nNodoOrigine.Title
        nNodo.ToolTipText = nNodoOrigine.ToolTipText
        '
        nNodo.InnerIndex = nNodoOrigine.InnerIndex
        nNodo.InnerIndexCopy = nNodoOrigine.InnerIndexCopy
        nNodo.Scheda = nNodoOrigine.Scheda
        nNodo.Separator = nNodoOrigine.Separator
        nNodo.TipoNumerazione = nNodoOrigine.TipoNumerazione
        nNodo.IsSYS = nNodoOrigine.IsSYS
        ' A non-empty sNuovaRaccolta replaces GruppoTematico on this copy and, through the
        ' recursion, on every descendant copy.
        nNodo.GruppoTematico = If(String.IsNullOrEmpty(sNuovaRaccolta), nNodoOrigine.GruppoTematico, sNuovaRaccolta)
        nNodo.Stato = nNodoOrigine.Stato

        ' IsLocked is not copied, so the duplicate starts at False. For Each converts every child
        ' to clNodoPericolo and throws InvalidCastException if a child is of another type.
        If nNodoOrigine.Nodes.Count > 0 Then

            For Each oChild As clNodoPericolo In nNodoOrigine.Nodes

                ' With no GUID given, Guid.Empty is passed down, so every descendant gets a fresh
                ' GUID. With a GUID given, only the top copy takes it, and each descendant copy
                ' reuses its source node's GUID.
                If gNewGuid = Guid.Empty Then
                    nNodo.Nodes.Add(priDuplicateMe(gNewGuid, sNuovaRaccolta, oChild))
                Else
                    nNodo.Nodes.Add(priDuplicateMe(oChild.GUID, sNuovaRaccolta, oChild))
                End If

            Next

        End If

        Return nNodo

    End Function

End Class
