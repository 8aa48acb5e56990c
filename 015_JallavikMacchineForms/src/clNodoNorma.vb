Option Explicit On

Imports Jallavik.Macchine.Core.UI

''' <summary>
''' Same numbering and text rules as the chapter node, but built on a plain TreeNode with a
''' stored chapter flag instead of a group code.
''' </summary>
Public Class clNodoNorma
    Inherits System.Windows.Forms.TreeNode
    Dim iInnerIndex As Integer = 1
    Dim iInnerIndexCopy As Integer = 0
    Dim sSeparator As String = "."
    Dim iEnTipoNum As enTipoNumerazione = 0
    Dim sTitle As String = String.Empty
    Dim sCI As String = String.Empty
    Dim iScheda As Integer = 0
    Dim boCapitolo As Boolean = True
    Dim boSYS As Boolean = False
    Dim gGuid As Guid = Nothing
    Dim iNodoSX As Integer = 0
    Dim iNodoDX As Integer = 0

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
    ''' Restituisce il CompleteIndex dell'elemento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CompleteIndex() As String
        Get
            ' In VB a Nothing CI equals String.Empty and falls through to the computed index.
            ' A non-empty CI is returned trimmed.
            If (CI = String.Empty) Then
                Dim sRitorno As String = String.Empty
                If Parent IsNot Nothing Then
                    ' Recursion stops at the first ancestor that is not a clNodoNorma. The
                    ' parent's separator joins the parts, and a parent's non-empty CI becomes
                    ' the prefix.
                    sRitorno = Parent.CompleteIndex & Parent.Separator & ConvertiAraboIn(InnerIndex)
                Else
                    sRitorno = ConvertiAraboIn(InnerIndex)
                End If
                ' A nonzero copy index appends its Latin repeat form, e.g. copy 3 adds " ter"
                ' after the index.
                If (InnerIndexCopy) Then
                    sRitorno &= " " & ConvertiAraboIn(InnerIndexCopy, enTipoNumerazione.AvverbioNumeraleMinuscolo)
                End If

                Return sRitorno
            Else
                Return CI.Trim
            End If
        End Get
    End Property
    Public Property IsCapitolo() As Boolean
        Get
            Return boCapitolo
        End Get
        Set(ByVal value As Boolean)
            boCapitolo = value
            ' Only True changes the images; setting False leaves ImageIndex and
            ' SelectedImageIndex as they were. The field starts True without running this
            ' setter, so a new node gets no image from it.
            If (boCapitolo) Then
                ImageIndex = 0
                SelectedImageIndex = 0
            End If
        End Set
    End Property
    Public Property IsSYS() As Boolean
        Get
            Return boSYS
        End Get
        Set(ByVal value As Boolean)
            boSYS = value
        End Set
    End Property
    Public Overloads Property Text() As String
        Get
            Dim sRitorno As String = String.Empty

            sRitorno = CompleteIndex
            ' Nothing and "" both count as empty here. The computed index is never empty, so
            ' the title alone appears only when CI holds just spaces.
            If (sRitorno <> String.Empty) And (Title <> String.Empty) Then
                sRitorno = sRitorno & " - " & Title
            ElseIf (sRitorno = String.Empty) Then
                sRitorno = Title
            End If

            Return sRitorno
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    Public Property GUID() As Guid
        Get
            Return gGuid
        End Get
        Set(ByVal value As Guid)
            gGuid = value
        End Set
    End Property

    Public Property NodoSX() As Integer
        Get
            Return iNodoSX
        End Get
        Set(ByVal value As Integer)
            iNodoSX = value
        End Set
    End Property

    Public Property NodoDX() As Integer
        Get
            Return iNodoDX
        End Get
        Set(ByVal value As Integer)
            iNodoDX = value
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
        If (sRitorno <> String.Empty) And (Title <> String.Empty) Then
            sRitorno = sRitorno & " - " & Title
        ElseIf (sRitorno = String.Empty) Then
            sRitorno = Title
        End If

        ' Only this node is refreshed. Descendants keep text built from the old prefix until
        ' their own UpdateText runs.
        Text = sRitorno
    End Sub

    Public Shadows ReadOnly Property Parent() As clNodoNorma
        Get
            Dim nRitorno As clNodoNorma = Nothing
            ' Returns Nothing when the base parent is absent or another node type. The Shadows
            ' property is not seen through a TreeNode reference.
            If ((MyBase.Parent) IsNot Nothing) AndAlso (TypeOf (MyBase.Parent) Is clNodoNorma) Then
                nRitorno = CType(MyBase.Parent, clNodoNorma)
            End If
            Return nRitorno
        End Get
    End Property
    ''' <summary>
    ''' Funzione di conversione di un numero arabo nel rispettivo valore romano base
    ''' </summary>
    ''' <returns>"iNumeroArabo" trasformato in rom</returns>
    ''' <remarks></remarks>
    Public Function ConvertiAraboIn(ByVal iNumeroArabo As Integer, ByVal iConversione As enTipoNumerazione) As String
        Dim sRitorno As String = String.Empty

        ' Integer.MinValue makes Math.Abs throw OverflowException; other negatives are
        ' numbered by magnitude.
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
                    sRitorno = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.AlfabetoMinuscolo).ToUpper
                Case enTipoNumerazione.RomanoMaiuscolo
                    sRitorno = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.RomanoMinuscolo).ToUpper
                Case enTipoNumerazione.AvverbioNumeraleMaiuscolo
                    sRitorno = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.AvverbioNumeraleMinuscolo).ToUpper
                Case Else
                    ' Types not listed above return the plain digits as a String.
                    Return iNumeroArabo
            End Select
            ' *** 20140718 ***
        Else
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
        ' CInt throws for values that cannot become an Integer. Nothing becomes 0 and prints
        ' "0".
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
        ' 1 to 26 give "a" to "z"; 27 gives "aa" and 28 gives "ab".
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
        ' E.g. 49 gives iL 0, iX 4, then iV 1 with remainder 4, producing "xlix". 3999 gives
        ' "mmmcmxcix", and larger values repeat "m".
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

        ' E.g. 2 gives "bis", 12 "duodecies", 200 "ducenties". 1000 and above print as digits
        ' with "°".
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
            sRitorno = CStr(iNumeroArabo) & "°"
        End If

        Return sRitorno
    End Function
    ''' <summary>
    ''' Genera una copia del nodo e dei figli
    ''' </summary>
    ''' <returns>Nodo duplicato</returns>
    ''' <remarks></remarks>
    Public Function DuplicateNode() As clNodoNorma
        ' An empty GUID gives a fresh GUID to every node of the copy.
        Return DuplicateNode(Guid.Empty)
    End Function

    Public Function DuplicateNode(ByVal gNewGuid As Guid) As clNodoNorma
        Return priDuplicateMe(gNewGuid, Me)
    End Function

    Private Function priDuplicateMe(ByVal gNewGuid As Guid, ByVal nNodoOrigine As clNodoNorma) As clNodoNorma
        ' The copy has no parent while its properties are set. Its text and each child's text
        ' hold only their own index until UpdateText is called again after insertion.
        Dim nRitorno As New clNodoNorma
        With nRitorno
            ' With a given GUID only the copy root takes it. Each child copy reuses its source
            ' child's GUID.
            If (gNewGuid = Guid.Empty) Then
                .GUID = Guid.NewGuid
            Else
                .GUID = gNewGuid
            End If
            ' The Name always mirrors the copy's GUID string.
            .Name = .GUID.ToString
            .BackColor = nNodoOrigine.BackColor
            .Checked = nNodoOrigine.Checked
            .CI = nNodoOrigine.CI
            .ImageIndex = nNodoOrigine.ImageIndex
            .SelectedImageIndex = nNodoOrigine.SelectedImageIndex
            .StateImageIndex = nNodoOrigine.StateImageIndex
            ' Tag is assigned, not cloned, so a reference held in it is shared with the
            ' source.
            .Tag = nNodoOrigine.Tag
            .Title = nNodoOrigine.Title
            .ToolTipText = nNodoOrigine.ToolTipText
            ' specificità
            .InnerIndex = nNodoOrigine.InnerIndex
            .InnerIndexCopy = nNodoOrigine.InnerIndexCopy
            .Scheda = nNodoOrigine.Scheda
            .Separator = nNodoOrigine.Separator
            .TipoNumerazione = nNodoOrigine.TipoNumerazione
            .IsSYS = nNodoOrigine.IsSYS
            ' This is set after the image indexes, so a chapter source forces ImageIndex and
            ' SelectedImageIndex back to 0 on the copy. A non-chapter copy keeps the copied
            ' images.
            .IsCapitolo = nNodoOrigine.IsCapitolo

            If nNodoOrigine.Nodes.Count > 0 Then
                ' Every child must be a clNodoNorma or the loop cast throws. NodoSX and NodoDX
                ' are not copied and stay 0 on the copy.
                For Each nNodoFiglio As clNodoNorma In nNodoOrigine.Nodes
                    If (gNewGuid = Guid.Empty) Then
                        ' Caso normale
                        .Nodes.Add(priDuplicateMe(gNewGuid, nNodoFiglio))
                    Else
                        ' Caso errato
                        .Nodes.Add(priDuplicateMe(nNodoFiglio.GUID, nNodoFiglio))
                    End If
                Next
            End If
        End With

        Return nRitorno
    End Function

End Class
