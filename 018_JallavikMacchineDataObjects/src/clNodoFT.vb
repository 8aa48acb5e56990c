' A tree node whose label is an outline number such as "2.c bis", followed by " - " and a title.
' Each node turns its own InnerIndex into text using its own TipoNumerazione style: digits,
' letters, Roman numerals or Latin ordinal words. It then puts its parent's CompleteIndex and the
' parent's Separator in front, recursing up to the root. A non-empty CI replaces the whole
' computed index. Each setter that affects the label calls priUpdateText, which writes the result
' into the base TreeNode text of this node only; IsCapitolo picks image 0 or 1 of the tree's image
' list.
Imports System.Windows.Forms

Public Class clNodoFT
    Inherits TreeNode

    Public Sub New()
        MyBase.New()
    End Sub

    Public Enum enTipoNumerazione
        Automatica = 0
        AlfabetoMin = 1
        AlfabetoMAX = 2
        RomaniMin = 3
        RomaniMAX = 4
        RomaniOrdinaliMin = 5
        RomaniOrdinaliMAX = 6
    End Enum

    ''' <summary>
    ''' Starts at 1, so a new node shows "1"; a copy index of 0 means no ordinal suffix is added.
    ''' </summary>
    Private iInnerIndex As Integer = 1
    Private iInnerIndexCopy As Integer = 0
    ''' <summary>
    ''' This node's own label never uses this value; it is read by child nodes, which place it
    ''' between this node's index and theirs.
    ''' </summary>
    Private sSeparator As String = "."
    Private iEnTipoNum As enTipoNumerazione = enTipoNumerazione.Automatica
    Private sTitle As String = String.Empty
    Private sCI As String = String.Empty
    Private boCapitolo As Boolean = True
    Private gGuid As Guid = Guid.Empty

    Public Property InnerIndex As Integer
        Get
            Return iInnerIndex
        End Get
        Set(value As Integer)
            ' Resetting the copy index to 0 means InnerIndexCopy must be set after InnerIndex, or
            ' the copy suffix is lost.
            iInnerIndex = value
            ''Aggiorno l'Inner Index della copia
            iInnerIndexCopy = 0
            priUpdateText()
        End Set
    End Property

    Public Property InnerIndexCopy As Integer
        Get
            Return iInnerIndexCopy
        End Get
        Set(value As Integer)
            ' Any non-zero value adds a lowercase Latin ordinal after the index, so 2 gives " bis"
            ' and 3 gives " ter".
            iInnerIndexCopy = value
            priUpdateText()
        End Set
    End Property

    Public Property Separator As String
        Get
            Return sSeparator
        End Get
        Set(value As String)
            ' Only this node's text is rewritten, and it does not depend on its own separator;
            ' children pick up the change only when one of their own setters next runs.
            sSeparator = value
            priUpdateText()
        End Set
    End Property

    Public Property TipoNumerazione As enTipoNumerazione
        Get
            Return iEnTipoNum
        End Get
        Set(value As enTipoNumerazione)
            iEnTipoNum = value
            priUpdateText()
        End Set
    End Property

    Public Property Title As String
        Get
            Return sTitle
        End Get
        Set(value As String)
            sTitle = value
            priUpdateText()
        End Set
    End Property

    ''' <summary>
    ''' Assegna o recupera la x indentificazione testuale univoca
    ''' </summary>
    Public Property CI As String
        Get
            Return sCI
        End Get
        Set(value As String)
            ' A non-empty value becomes the whole CompleteIndex, so the parent chain, InnerIndex
            ' and InnerIndexCopy are all ignored for the label.
            sCI = value
            priUpdateText()
        End Set
    End Property


    ''' <summary>
    ''' Recupera in base alle impostazioni e ai padri quale sia l'indice esatto
    ''' </summary>
    Public ReadOnly Property CompleteIndex As String
        Get
            ' Example: root InnerIndex 2 (Automatica), child InnerIndex 3 with AlfabetoMin, root
            ' Separator ".", child InnerIndexCopy 2 gives "2.c bis".
            If CI = String.Empty Then
                Dim sTmp As String = String.Empty
                If Parent IsNot Nothing Then
                    ' Parent is the typed property below, so a node under a parent of another
                    ' TreeNode type is numbered as a root; each level uses its own numbering
                    ' style.
                    sTmp = Me.Parent.CompleteIndex & Me.Parent.Separator & ConvertiAraboIn(InnerIndex)
                Else
                    sTmp = ConvertiAraboIn(InnerIndex)
                End If

                If InnerIndexCopy <> 0 Then
                    ' The copy suffix always uses lowercase Latin ordinals, whatever this node's
                    ' TipoNumerazione is.
                    sTmp = sTmp & " " & ConvertiAraboIn(InnerIndexCopy, enTipoNumerazione.RomaniOrdinaliMin)
                End If

                Return sTmp
            Else
                Return Me.CI
            End If
        End Get
    End Property

    ''' <summary>
    ''' Il nodo è un capitolo
    ''' </summary>
    Public Property IsCapitolo As Boolean
        Get
            Return boCapitolo
        End Get
        Set(value As Boolean)
            boCapitolo = value
            ' Index 0 marks a chapter and 1 any other node, for both normal and selected states;
            ' the field's default True has no effect on ImageIndex until this setter runs.
            If boCapitolo Then
                ImageIndex = 0
                SelectedImageIndex = 0
            Else
                ImageIndex = 1
                SelectedImageIndex = 1
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shadows rather than overrides: the getter recomputes the label on each call, but only
    ''' through a clNodoFT reference; the TreeView and TreeNode references see the base text written
    ''' by priUpdateText. A value set here is replaced by the next call to priUpdateText.
    ''' </summary>
    Public Shadows Property Text() As String
        Get
            Dim sTmp As String = String.Empty

            sTmp = Me.CompleteIndex

            If sTmp <> String.Empty And Title <> String.Empty Then
                sTmp = sTmp & " - " & Title
            End If

            Return sTmp

        End Get
        Set(value As String)
            MyBase.Text = value
        End Set
    End Property

    Public Property GUID As Guid
        Get
            Return gGuid
        End Get
        Set(value As Guid)
            gGuid = value
        End Set
    End Property

    Private iNodoSX As Integer = 0
    ''' <summary>
    ''' Contatore su piano
    ''' </summary>
    Public Property NodoSX() As Integer
        Get
            Return iNodoSX
        End Get
        Set(ByVal value As Integer)
            iNodoSX = value
        End Set
    End Property

    Private iNodoDX As Integer = 0

    Public Property NodoDX() As Integer
        Get
            Return iNodoDX
        End Get
        Set(ByVal value As Integer)
            iNodoDX = value
        End Set
    End Property


    ''' <summary>
    ''' Builds the same label as the Text getter and stores it in the base text, the one the tree
    ''' control displays.
    ''' </summary>
    Private Sub priUpdateText()
        Dim sTmp As String = String.Empty

        sTmp = Me.CompleteIndex

        If sTmp <> String.Empty And Title <> String.Empty Then
            sTmp = sTmp & " - " & Title
        End If

        MyBase.Text = sTmp

    End Sub

    ''' <summary>
    ''' Recupera il padre del nodo corrente
    ''' </summary>
    Public ReadOnly Property Parent As clNodoFT
        Get
            Dim oRet As clNodoFT = Nothing

            ' Returns Nothing both for a root node and for a parent that is not a clNodoFT, which
            ' ends the recursion in CompleteIndex.
            If MyBase.Parent IsNot Nothing AndAlso TypeOf (MyBase.Parent) Is clNodoFT Then
                oRet = CType(MyBase.Parent, clNodoFT)
            End If

            Return oRet
        End Get
    End Property


    Public Function ConvertiAraboIn(ByVal iNumeroArabo As Integer, ByVal iConversione As enTipoNumerazione) As String
        Dim sNumero As String = String.Empty

        ''Valore assoluto
        iNumeroArabo = Math.Abs(iNumeroArabo)

        ''Controllo sul valore
        If iNumeroArabo > 0 Then
            ' Math.Abs above makes negatives count as positives, and zero always gives "0". The
            ' uppercase styles convert in lowercase and upper-case the result; Automatica falls to
            ' Case Else and gives plain decimal digits.
            Select Case iConversione
                Case enTipoNumerazione.AlfabetoMin
                    sNumero = priConv123abc(iNumeroArabo)
                Case enTipoNumerazione.AlfabetoMAX
                    sNumero = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.AlfabetoMin).ToUpper
                Case enTipoNumerazione.RomaniMin
                    sNumero = priConv123iii(iNumeroArabo)
                Case enTipoNumerazione.RomaniMAX
                    sNumero = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.RomaniMin).ToUpper
                Case enTipoNumerazione.RomaniOrdinaliMin
                    sNumero = priConv123bis(iNumeroArabo)
                Case enTipoNumerazione.RomaniOrdinaliMAX
                    sNumero = ConvertiAraboIn(iNumeroArabo, enTipoNumerazione.RomaniOrdinaliMin).ToUpper
                Case Else
                    sNumero = iNumeroArabo
            End Select
        Else
            sNumero = "0"
        End If

        Return sNumero
    End Function

    ''' <summary>
    ''' Uses this node's own TipoNumerazione; the Object argument is converted to Integer when
    ''' passed on.
    ''' </summary>
    Public Function ConvertiAraboIn(iNumeroArabo As Object) As String
        Return ConvertiAraboIn(iNumeroArabo, TipoNumerazione)
    End Function

    ''' <summary>
    ''' Converte qualunque valore integer (positivo) in un alfabeto romano
    ''' </summary>
    Private Function priConv123abc(ByVal iNumeroArabo As Integer) As String
        Dim sNumero As String = String.Empty
        ' Values 1 to 26 map to "a" to "z" through their character codes counted from 96. Each
        ' full block of 26 before the last letter adds a leading "a", so 27 gives "aa" and 53 "aaa".
        Dim iDivision As Integer = 96
        ' Example: 52 gives iDecimali 1 and iUnitarie 26, so "a" plus "z" makes "az".
        Dim iDecimali As Integer = (iNumeroArabo - 1) \ 26
        Dim iUnitarie As Integer = iNumeroArabo - (iDecimali * 26)

        If iDecimali > 0 Then
            sNumero = StrDup(iDecimali, "a") & Chr(iUnitarie + iDivision)
        Else
            sNumero = Chr(iUnitarie + iDivision)
        End If

        Return sNumero
    End Function

    ''' <summary>
    ''' Converte un integer in numerazione romana minuscola
    ''' </summary>
    Private Function priConv123iii(ByVal iNumeroArabo As Integer) As String
        Dim sNumero As String = String.Empty
        Dim iQuote As Integer = iNumeroArabo

        ' Greedy breakdown; example 1994 gives iM 1, iD 1, iC 4, iL 1, iX 4, iV 0, iI 4, which
        ' builds "m" + "cm" + "xc" + "iv" = "mcmxciv".
        Dim iM As Integer = iQuote \ 1000
        iQuote = iQuote - iM * 1000
        Dim iD As Integer = iQuote \ 500
        iQuote = iQuote - iD * 500
        Dim iC As Integer = iQuote \ 100
        iQuote = iQuote - iC * 100
        Dim iL As Integer = iQuote \ 50
        iQuote = iQuote - iL * 50
        Dim iX As Integer = iQuote \ 10
        iQuote = iQuote - iX * 10
        Dim iV As Integer = iQuote \ 5
        iQuote = iQuote - iV * 5
        Dim iI As Integer = iQuote

        ' Thousands are repeated without limit, so 4000 gives "mmmm".
        sNumero = StrDup(iM, "m")

        ' iD can only be 0 or 1 after the thousands are removed, so iC = 4 with iD = 1 is 900
        ' ("cm") and with iD = 0 is 400 ("cd"); the tens and units below follow the same pattern.
        If iC = 4 Then
            If iD = 1 Then
                sNumero = sNumero & "cm"
            Else
                sNumero = sNumero & "cd"
            End If
        Else
            sNumero = sNumero & StrDup(iD, "d") & StrDup(iC, "c")
        End If

        If iX = 4 Then
            If iL = 1 Then
                sNumero = sNumero & "xc"
            Else
                sNumero = sNumero & "xl"
            End If
        Else
            sNumero = sNumero & StrDup(iL, "l") & StrDup(iX, "x")
        End If

        If iI = 4 Then
            If iV = 1 Then
                sNumero = sNumero & "ix"
            Else
                sNumero = sNumero & "iv"
            End If
        Else
            sNumero = sNumero & StrDup(iV, "v") & StrDup(iI, "i")
        End If

        Return sNumero
    End Function

    ''' <summary>
    ''' Converte un numero intero in numerazione bis in lettere
    ''' </summary>
    Private Function priConv123bis(ByVal iNumeroArabo As Integer) As String
        Dim sNumero As String = String.Empty
        Dim vetUnitarie As String() = {"semel", "bis", "ter", "quater", "quinquies", "sexies", "septies", "octies", "novies"}
        Dim vetUnitarieComposte As String() = {"un", "duo", "ter", "quater", "quinquies", "sexies", "septies", "octies", "novies"}
        Dim vetDecimali As String() = {"decies", "vicies", "tricies", "quadragies", "quinquagies", "sexagies", "septuagies", "octogies", "nonagies"}
        Dim vetCentinaia As String() = {"centies", "ducenties", "trecenties", "quadrigenties", "quingenties", "sescenties", "septigenties", "octigenties", "nonigenties"}

        ' 1 to 9 use single words; numbers above 999 come out as decimal digits followed by "°",
        ' so 1000 gives "1000°".
        If iNumeroArabo >= 1 And iNumeroArabo <= 9 Then
            sNumero = vetUnitarie(iNumeroArabo - 1)
        ElseIf iNumeroArabo >= 10 And iNumeroArabo <= 999 Then
            ' Parts are joined units first, then tens, then hundreds, and a zero digit adds
            ' nothing: 23 gives "ter" + "vicies" = "tervicies", and 110 gives "decies" +
            ' "centies".
            Dim iQuote As Integer = iNumeroArabo
            ''Calcolo
            Dim iQCentinaia As Integer = iQuote \ 100
            iQuote = iQuote - iQCentinaia * 100
            Dim iQDecine As Integer = iQuote \ 10
            iQuote = iQuote - iQDecine * 10
            Dim iQUnita As Integer = iQuote

            If iQUnita >= 1 And iQUnita <= 9 Then
                sNumero = vetUnitarieComposte(iQUnita - 1)
            End If
            If iQDecine >= 1 And iQDecine <= 9 Then
                sNumero = sNumero & vetDecimali(iQDecine - 1)
            End If
            If iQCentinaia >= 1 And iQCentinaia <= 9 Then
                sNumero = sNumero & vetCentinaia(iQCentinaia - 1)
            End If
        Else
            ''Se il numero è maggior di 999 è espresso con numero arabo ordinale
            sNumero = iNumeroArabo & "°"
        End If

        Return sNumero
    End Function

End Class
