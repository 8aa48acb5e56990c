' Holds a CALVIVAN risk estimate made of three presence flags (Ambiente, Beni, Persone) and five
' integer scores G, F, P, E and R, with texts from BaseApp.GetString and status images derived
' from the scores. ValoreDB links the object to storage. Its getter packs the flags and scores
' into a string such as "A!P&02&01&04&02&16", and its setter clears the object through SetNull and
' parses such a string back. ToStringExternal reads a stored string on its own, without touching
' the object's scores, and builds a readable summary whose line break follows OutputFormat.
' ToString passes it the object's own ValoreDB. Descriptions, risk bands and icons are recomputed
' on every read, so setting a value is the only state change needed.
Imports Jallavik.Framework.App

Namespace UI
    Public Class clCALVIVANStimaParser

        ''' <summary>
        ''' The order and the contiguous values 0 to 4 matter here. The For loops in ValoreDB,
        ''' SetNull and ToStringExternal walk from Gravita to Rischio, so this is also the order of
        ''' the fields in the stored string.
        ''' </summary>
        Protected Enum enCALVIVANSingleItem As Integer
            Gravita = 0
            Frequenza = 1
            Probabilita = 2
            Evitabilita = 3
            Rischio = 4
        End Enum

        ''' <summary>
        ''' Only changes the break marker that ToStringExternal puts after the presence list: "\par"
        ''' for Rtf, "&lt;br /&gt;" for SimpleHtml, "&lt;br&gt;" for FullHtml, and nothing beyond
        ''' the NewLine for PlainText.
        ''' </summary>
        Public Enum enOutputFormat As Integer
            PlainText = 0
            Rtf = 1
            SimpleHtml = 2
            FullHtml = 3
        End Enum

#Region "Properties"
        '###### AMBIENTE,BENI,PERSONE #######'
        Private sAmbiente As String = "!"
        ''' <summary>
        ''' Each flag is backed by a one-character string, "A"/"B"/"P" when set and "!" when not.
        ''' ValoreDB concatenates these as they are, so the stored prefix is three characters long,
        ''' which the setter's Left(…, 3) relies on.
        ''' </summary>
        Public Property flAmbiente() As Boolean
            Get
                Return (sAmbiente = "A")
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    sAmbiente = "A"
                Else
                    sAmbiente = "!"
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same scheme as sAmbiente, with "B" marking the second prefix position.
        ''' </summary>
        Private sBeni As String = "!"
        Public Property flBeni() As Boolean
            Get
                Return (sBeni = "B")
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    sBeni = "B"
                Else
                    sBeni = "!"
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same scheme, with "P" marking the third prefix position.
        ''' </summary>
        Private sPersone As String = "!"
        Public Property flPersone() As Boolean
            Get
                Return (sPersone = "P")
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    sPersone = "P"
                Else
                    sPersone = "!"
                End If
            End Set
        End Property


        '######  GRAVITA #######'
        Private iGValue As Integer = 0
        ''' <summary>
        ''' There is no range check. ValoreDB writes each score with two digits, so values from 0 to
        ''' 99 survive a round trip through storage.
        ''' </summary>
        Public Property GValue() As Integer
            Get
                Return iGValue
            End Get
            Set(ByVal value As Integer)
                iGValue = value
            End Set
        End Property
        ''' <summary>
        ''' Only the grades 0, 1, 2 and 4 have their own text. Any other value, such as 3, falls to
        ''' the generic "Gravità" text followed by ": 3".
        ''' </summary>
        Public ReadOnly Property GDs() As String
            Get
                Dim sDs As String
                Select Case GValue
                    Case 0 : sDs = BaseApp.GetString("Non definito")
                    Case 1 : sDs = BaseApp.GetString("Leggero e reversibile")
                    Case 2 : sDs = BaseApp.GetString("Serio e irreversibile")
                    Case 4 : sDs = BaseApp.GetString("Gravissimo o mortale")
                    Case Else : sDs = BaseApp.GetString("Gravità") & ": " & GValue
                End Select
                Return sDs
            End Get
        End Property

        '#### FREQUENZA #######'
        Private iFValue As Integer = 0
        Public Property FValue() As Integer
            Get
                Return iFValue
            End Get
            Set(ByVal value As Integer)
                iFValue = value
            End Set
        End Property
        ''' <summary>
        ''' Only 0, 1 and 2 are named. When GValue is 1, FValue is not looked at at all, so a
        ''' leftover frequency does not show.
        ''' </summary>
        Public ReadOnly Property FDs() As String
            Get
                Dim sDs As String
                If GValue = 1 Then
                    'Se la gravità è 1 la frequenza non viene considerata
                    sDs = BaseApp.GetString("Qualsiasi frequenza")
                Else
                    Select Case FValue
                        Case 0 : sDs = BaseApp.GetString("Non definito")
                        Case 1 : sDs = BaseApp.GetString("Rara o infrequente")
                        Case 2 : sDs = BaseApp.GetString("Frequente o continua")
                        Case Else : sDs = BaseApp.GetString("Frequenza:") & " " & FValue
                    End Select
                End If
                Return sDs
            End Get
        End Property


        '#### PROBABILITA  #######'
        Private iPValue As Integer = 0
        Public Property PValue() As Integer
            Get
                Return iPValue
            End Get
            Set(ByVal value As Integer)
                iPValue = value
            End Set
        End Property
        ''' <summary>
        ''' Same pattern as GDs: 0, 1, 2 and 4 are named, and any other value shows its number after
        ''' the generic text.
        ''' </summary>
        Public ReadOnly Property PDs() As String
            Get
                Dim sDs As String
                Select Case PValue
                    Case 0 : sDs = BaseApp.GetString("Non definito")
                    Case 1 : sDs = BaseApp.GetString("Bassa")
                    Case 2 : sDs = BaseApp.GetString("Media")
                    Case 4 : sDs = BaseApp.GetString("Alta")
                    Case Else : sDs = BaseApp.GetString("Probabilità") & ": " & PValue
                End Select
                Return sDs
            End Get
        End Property

        '#### EVITABILITA #######'
        Private iEValue As Integer = 0
        Public Property EValue() As Integer
            Get
                Return iEValue
            End Get
            Set(ByVal value As Integer)
                iEValue = value
            End Set
        End Property
        ''' <summary>
        ''' Only 0, 1 and 2 are named. For example, EValue 3 yields the generic "Possibilità" text
        ''' plus ": 3".
        ''' </summary>
        Public ReadOnly Property EDs() As String
            Get
                Dim sDs As String
                Select Case EValue
                    Case 0 : sDs = BaseApp.GetString("Non definito")
                    Case 1 : sDs = BaseApp.GetString("Si, è possibile evitare il danno")
                    Case 2 : sDs = BaseApp.GetString("No, non è possibile evitare il danno")
                    Case Else : sDs = BaseApp.GetString("Possibilità") & ": " & EValue
                End Select
                Return sDs
            End Get
        End Property
        ''' <summary>
        ''' Default indexed property that gives the heading for a score letter. The match ignores
        ''' case, so "g" works like "G". An unknown letter gives String.Empty, and a Nothing key
        ''' throws on ToUpper.
        ''' </summary>
        Default Public Overridable ReadOnly Property [VoceTitolo](ByVal sLettera As String) As String
            Get
                Dim sTitolo As String
                Select Case sLettera.ToUpper
                    Case "G" : sTitolo = BaseApp.GetString("Gravità del danno")
                    Case "F" : sTitolo = BaseApp.GetString("Frequenza di esposizione")
                    Case "P" : sTitolo = BaseApp.GetString("Probabilità che si verifichi l'evento in grado di provocare il danno")
                    Case "E" : sTitolo = BaseApp.GetString("Possibilità di evitare il danno")
                    Case "R" : sTitolo = BaseApp.GetString("Rischio calcolato")
                    Case Else : sTitolo = String.Empty
                End Select
                Return sTitolo
            End Get
        End Property
        ''' <summary>
        ''' Letter-keyed access to the five scores, matched without regard to case. Reading an
        ''' unknown letter returns 0, and writing one is silently ignored.
        ''' </summary>
        Public Overridable Property [SingleValue](ByVal sLettera As String) As Integer
            Get
                Dim iVal As Integer
                Select Case sLettera.ToUpper
                    Case "G" : iVal = Me.GValue
                    Case "F" : iVal = Me.FValue
                    Case "P" : iVal = Me.PValue
                    Case "E" : iVal = Me.EValue
                    Case "R" : iVal = Me.RValue
                    Case Else : iVal = 0
                End Select
                Return iVal
            End Get
            Set(ByVal value As Integer)
                Select Case sLettera.ToUpper

                    Case "G" : GValue = value
                    Case "F" : FValue = value
                    Case "P" : PValue = value
                    Case "E" : EValue = value
                    Case "R" : RValue = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Enum-keyed overload used by the loops in ValoreDB and SetNull. Enum values outside
        ''' Gravita to Rischio read as 0 and are ignored on write.
        ''' </summary>
        Protected Overridable Property [SingleValue](ByVal iIndice As enCALVIVANSingleItem) As Integer
            Get
                Dim iVal As Integer
                Select Case iIndice
                    Case enCALVIVANSingleItem.Gravita : iVal = Me.GValue
                    Case enCALVIVANSingleItem.Frequenza : iVal = Me.FValue
                    Case enCALVIVANSingleItem.Probabilita : iVal = Me.PValue
                    Case enCALVIVANSingleItem.Evitabilita : iVal = Me.EValue
                    Case enCALVIVANSingleItem.Rischio : iVal = Me.RValue
                    Case Else : iVal = 0
                End Select
                Return iVal
            End Get
            Set(ByVal value As Integer)
                Select Case iIndice
                    Case enCALVIVANSingleItem.Gravita : GValue = value
                    Case enCALVIVANSingleItem.Frequenza : FValue = value
                    Case enCALVIVANSingleItem.Probabilita : PValue = value
                    Case enCALVIVANSingleItem.Evitabilita : EValue = value
                    Case enCALVIVANSingleItem.Rischio : RValue = value
                End Select
            End Set
        End Property
        Private iRValue As Integer = 0
        ''' <summary>
        ''' The value is stored exactly as given. Within this class it changes only through this
        ''' setter, SingleValue or ValoreDB parsing, and it is never computed from G, F, P and E.
        ''' </summary>
        Public Property RValue() As Integer
            Get
                Return iRValue
            End Get
            Set(ByVal value As Integer)
                iRValue = value
            End Set
        End Property
        ''' <summary>
        ''' The bands are: 0 is undefined, 1 to 8 is acceptable, 9 to 16 is controllable, and
        ''' everything else, such as 24, is not acceptable. For example, RValue 12 fails the first
        ''' two tests and gives "Rischio controllabile".
        ''' </summary>
        Public ReadOnly Property RDs() As String
            Get
                Dim sVal As String
                If RValue = 0 Then
                    'Non definito
                    sVal = BaseApp.GetString("Rischio non definito")
                ElseIf RValue > 0 And RValue <= 8 Then
                    'Acettabile
                    sVal = BaseApp.GetString("Rischio accettabile")
                ElseIf RValue > 8 And RValue <= 16 Then
                    'TALVOLTA ACCETTABILE: CONTROLLABILE
                    sVal = BaseApp.GetString("Rischio controllabile")
                Else
                    'NON ACCETTABILE
                    sVal = BaseApp.GetString("Rischio non accettabile")
                End If
                Return sVal
            End Get
        End Property
        ''' <summary>
        ''' Uses the same bands as RDs to pick one of four resource images. Keep these thresholds in
        ''' step with RDs and ToStringExternal.
        ''' </summary>
        Public ReadOnly Property RIcon() As System.Drawing.Image
            Get
                Dim oReturn As System.Drawing.Image
                If RValue = 0 Then
                    'Non definito
                    oReturn = Global.Jallavik.Macchine.Core.Resources.Resources.StatoZZZs16
                ElseIf RValue > 0 And RValue <= 8 Then
                    'Acettabile
                    oReturn = Global.Jallavik.Macchine.Core.Resources.Resources.StatoTERs16
                ElseIf RValue > 8 And RValue <= 16 Then
                    'TALVOLTA ACCETTABILE: CONTROLLABILE
                    oReturn = Global.Jallavik.Macchine.Core.Resources.Resources.StatoBLOs16
                Else
                    'NON ACCETTABILE
                    oReturn = Global.Jallavik.Macchine.Core.Resources.Resources.StatoDELs16
                End If
                Return oReturn
            End Get
        End Property
        ''' <summary>
        ''' Same bands as RIcon, but the images come from the resource set whose names end in 24.
        ''' </summary>
        Public ReadOnly Property RIcon24() As System.Drawing.Image
            Get
                Dim oReturn As System.Drawing.Image
                If RValue = 0 Then
                    'Non definito
                    oReturn = Global.Jallavik.Macchine.Core.Resources.Resources.StatoZZZs24
                ElseIf RValue > 0 And RValue <= 8 Then
                    'Acettabile
                    oReturn = Global.Jallavik.Macchine.Core.Resources.Resources.StatoTERs24
                ElseIf RValue > 8 And RValue <= 16 Then
                    'TALVOLTA ACCETTABILE: CONTROLLABILE
                    oReturn = Global.Jallavik.Macchine.Core.Resources.Resources.StatoBLOs24
                Else
                    'NON ACCETTABILE
                    oReturn = Global.Jallavik.Macchine.Core.Resources.Resources.StatoDELs24
                End If
                Return oReturn
            End Get
        End Property
#End Region

#Region "Parser"
        ''' <summary>
        ''' Example of the getter's output: with Ambiente and Persone set and G=2, F=1, P=4, E=2,
        ''' R=16, it returns "A!P" followed by "&amp;02&amp;01&amp;04&amp;02&amp;16". ToString("00")
        ''' pads single digits, so each score takes two characters after its "&amp;".
        ''' </summary>
        Public Overridable Property [ValoreDB]() As String
            Get
                Dim sValoreDb As String = String.Empty
                'AMBIENTE.BENI.PERSONE
                Dim sRappresentativo As String = sAmbiente & sBeni & sPersone
                For iSingleItem As enCALVIVANSingleItem = enCALVIVANSingleItem.Gravita To enCALVIVANSingleItem.Rischio
                    sValoreDb &= "&" & SingleValue(iSingleItem).ToString("00")
                Next
                sValoreDb = sRappresentativo & sValoreDb
                Return sValoreDb
            End Get
            Set(ByVal sVal As String)
                ' Leading and trailing blanks are dropped first, so the three presence characters
                ' are counted from the first non-blank character.
                Dim sTemp As String = sVal.Trim
                If sTemp = String.Empty Then
                    ' A blank string only resets the object: no flags set and every score 0.
                    Me.SetNull()
                    Return
                End If

                '0) SETTA TUTTO A VUOTO
                Me.SetNull()

                ' A string shorter than three characters leaves sNumeri empty, so every score
                ' stays at 0 after the reset.
                Dim sPresenza As String = Left(sTemp, 3)
                Dim sNumeri As String = Mid(sTemp, 4)

                '1) Recupera il Valore Grado
                Dim Pos As Integer = 1
                Dim i As Integer
                Dim sNum, sRead As String
                For i = enCALVIVANSingleItem.Gravita To enCALVIVANSingleItem.Rischio
                    ' Each search starts just after the previous "&", so the scores are taken in
                    ' enum order. A field that is not numeric or missing reads as 0.
                    If Pos >= 1 Then Pos = InStr(Pos, sNumeri, "&")
                    sNum = ""
                    sRead = CStr(0)
                    ' Once a search finds no further "&", InStr returns 0 and Pos stays 0 for the
                    ' remaining passes, so those scores keep 0. For example, "A!!&03&02" sets only
                    ' G=3 and F=2.
                    If Pos >= 1 Then
                        Pos = Pos + 1
                        ' Only two characters are read after each "&". Trim lets "& 5" read as 5,
                        ' but a score stored with three digits is cut to its first two.
                        sNum = Trim(Mid(sNumeri, Pos, 2))
                    End If
                    ' IsNumeric rejects both the empty sNum left by a missing "&" and any
                    ' non-numeric pair, so both map to 0.
                    If Not IsNumeric(sNum) Then
                        sRead = CStr(0)
                    Else
                        sRead = CStr(CInt(sNum))
                    End If
                    Select Case i
                        Case enCALVIVANSingleItem.Gravita : Me.GValue = CInt(sRead)
                        Case enCALVIVANSingleItem.Frequenza : Me.FValue = CInt(sRead)
                        Case enCALVIVANSingleItem.Probabilita : Me.PValue = CInt(sRead)
                        Case enCALVIVANSingleItem.Evitabilita : Me.EValue = CInt(sRead)
                        Case enCALVIVANSingleItem.Rischio : Me.RValue = CInt(sRead)
                    End Select
                Next

                Dim sOut As String = String.Empty
                ' Each of the three presence positions is checked for A, B or P without regard to
                ' case, so a letter's position does not matter. For example, "p!a" sets flPersone
                ' and flAmbiente, and the getter writes them back as "A!P".
                For Pos = 1 To 3
                    Dim sP As String = UCase(Mid(sPresenza, Pos, 1))
                    Select Case sP
                        Case "A" : flAmbiente = True
                        Case "B" : flBeni = True
                        Case "P" : flPersone = True
                    End Select
                Next
            End Set
        End Property
        ''' <summary>
        ''' True only when no flag is set and all five scores are 0, which is exactly the state
        ''' SetNull produces. Version depends on this.
        ''' </summary>
        Public Overridable ReadOnly Property [IsNULL]() As Boolean
            Get
                Return (Not flAmbiente) And (Not flBeni) And (Not flPersone) And Me.EValue = 0 And Me.FValue = 0 And Me.GValue = 0 And Me.PValue = 0 And Me.RValue = 0
            End Get
        End Property
        ''' <summary>
        ''' Clears everything through the flag properties and the enum-keyed SingleValue, so the
        ''' backing strings return to "!" and every score to 0.
        ''' </summary>
        Public Overridable Sub SetNull()
            flAmbiente = False
            flBeni = False
            flPersone = False
            For i As enCALVIVANSingleItem = enCALVIVANSingleItem.Gravita To enCALVIVANSingleItem.Rischio
                SingleValue(i) = 0
            Next
        End Sub
        Public Overrides Function ToString() As String
            ' Formats the object's current state by first serializing it through ValoreDB and then
            ' parsing that string again.
            Return Me.ToStringExternal(ValoreDB, 1)
        End Function
        Public Overridable Function ToStringExternal(ByVal sVal As String) As String
            Return Me.ToStringExternal(sVal, 1)
        End Function
        ''' <summary>
        ''' Parses sVal on its own with the same "&amp;" scanning as the ValoreDB setter and never
        ''' changes the object's flags or scores. Only OutputFormat is read from the instance.
        ''' </summary>
        Public Overridable Function ToStringExternal(ByVal sVal As String, ByVal iVersion As Integer) As String
            Dim sStimaCALVIVAN As String = String.Empty
            Try
                ' An empty string gives an empty summary. Any exception later in the parse is
                ' logged and also gives an empty string.
                If sVal = "" Then
                    sStimaCALVIVAN = ""
                    Return sStimaCALVIVAN
                End If

                Dim sPresenza As String = Left(sVal, 3)
                Dim sNumeri As String = Mid(sVal, 4)


                'RECUPERA
                '#1 - II VALORE DEI SINGOLI INDICI
                Dim Pos As Integer = 1
                Dim sNum As String
                For iSingleItem As enCALVIVANSingleItem = enCALVIVANSingleItem.Gravita To enCALVIVANSingleItem.Rischio
                    If Pos >= 1 Then Pos = InStr(Pos, sNumeri, "&")
                    sNum = ""
                    If Pos >= 1 Then
                        Pos = Pos + 1
                        sNum = Trim(Mid(sNumeri, Pos, 2))
                    End If
                    ' A field that is missing, non-numeric or exactly "00" is shown as "ND". A
                    ' single "0" stays numeric, which lets the risk branch below reach its
                    ' "Rischio non calcolato" case.
                    If Not IsNumeric(sNum) Or sNum = "00" Then
                        sNum = "ND"
                    End If
                    Select Case iSingleItem
                        ' Gravita assigns rather than appends, so it starts the text. The other
                        ' scores append, joined by the Chr(215) separator, with " = " between E
                        ' and R.
                        Case enCALVIVANSingleItem.Gravita : sStimaCALVIVAN = "G(" & sNum & ") " & Chr(215) & " "
                        Case enCALVIVANSingleItem.Frequenza : sStimaCALVIVAN &= "F(" & sNum & ") " & Chr(215) & " "
                        Case enCALVIVANSingleItem.Probabilita : sStimaCALVIVAN &= "P(" & sNum & ") " & Chr(215) & " "
                        Case enCALVIVANSingleItem.Evitabilita : sStimaCALVIVAN &= "E(" & sNum & ") = "
                        Case enCALVIVANSingleItem.Rischio
                            'CREA IL TESTO PER IL RISCHIO
                            Dim sEsiti As String = ""
                            Dim iVal As Integer = 0
                            ' For R, "ND" is not numeric and gives "Non definito.". Numeric values
                            ' use the same bands as RDs, so "16" gives "Rischio controllabile" and
                            ' "17" gives "Rischio non accettabile".
                            If Not IsNumeric(sNum) Then
                                sEsiti = BaseApp.GetString("Non definito") & "."
                            Else
                                iVal = CInt(sNum)
                                If iVal = 0 Then
                                    'Non definito
                                    sEsiti = BaseApp.GetString("Rischio non calcolato")
                                ElseIf iVal > 0 And iVal <= 8 Then
                                    'Acettabile
                                    sEsiti = BaseApp.GetString("Rischio accettabile")
                                ElseIf iVal > 8 And iVal <= 16 Then
                                    'TALVOLTA ACCETTABILE: CONTROLLABILE
                                    sEsiti = BaseApp.GetString("Rischio controllabile")
                                Else
                                    'NON ACCETTABILE
                                    sEsiti = BaseApp.GetString("Rischio non accettabile")
                                End If
                            End If
                            sStimaCALVIVAN &= "R(" & sNum & "): " & sEsiti
                    End Select
                Next

                'RICAVA IL TIPO DOCUMENTO
                Dim sOut As String = String.Empty
                ' Builds the presence list in the order the letters appear in the string. The
                ' first name is kept as GetString returns it, and later names are lowercased, so
                ' "A!P" gives the Ambiente text followed by ", " and the lowercased Persone text.
                For Pos = 1 To 3
                    Dim sP As String = UCase(Mid(sPresenza, Pos, 1))
                    Select Case sP
                        Case "A" : If sOut = String.Empty Then sOut = BaseApp.GetString("Ambiente") Else sOut &= ", " & BaseApp.GetString("Ambiente").ToLower
                        Case "B" : If sOut = String.Empty Then sOut = BaseApp.GetString("Beni") Else sOut &= ", " & BaseApp.GetString("Beni").ToLower
                        Case "P" : If sOut = String.Empty Then sOut = BaseApp.GetString("Persone") Else sOut &= ", " & BaseApp.GetString("Persone").ToLower
                    End Select
                Next
                ' When no presence letter is found, the summary has no heading line. Otherwise the
                ' list goes in parentheses, followed by the format's break marker and a NewLine,
                ' ahead of the scores. Example for Rtf: "(Ambiente, persone)\par", a NewLine, then
                ' "G(02) … R(16): Rischio controllabile".
                If sOut <> String.Empty Then
                    Dim sCrLf As String = String.Empty
                    If OutputFormat = enOutputFormat.Rtf Then
                        sCrLf = "\par"
                    ElseIf OutputFormat = enOutputFormat.SimpleHtml Then
                        sCrLf = "<br />"
                    ElseIf OutputFormat = enOutputFormat.FullHtml Then
                        sCrLf = "<br>"
                    End If
                    sOut = "(" & sOut & ")" & sCrLf & System.Environment.NewLine
                    sStimaCALVIVAN = sOut & sStimaCALVIVAN
                End If
            Catch ex As Exception
                sStimaCALVIVAN = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return sStimaCALVIVAN
        End Function

        ''' <summary>
        ''' Returns 1 when any flag or score is set and 0 for the empty state.
        ''' </summary>
        Public Overridable ReadOnly Property [Version]() As Integer
            Get
                Dim iVersion As Integer
                If Not Me.IsNULL Then
                    iVersion = 1
                Else
                    iVersion = 0
                End If
                Return iVersion
            End Get
        End Property
        ''' <summary>
        ''' Judges a stored string only by whether it contains "&amp;", so "A!P" alone gives 0 and
        ''' "A!P&amp;02" gives 1.
        ''' </summary>
        Public Overridable ReadOnly Property [Version](ByVal sVal As String) As Integer
            Get
                Dim iVersion As Integer
                If sVal.Contains("&") Then iVersion = 1 Else iVersion = 0
                Return iVersion
            End Get
        End Property

        ''' <summary>
        ''' Defaults to Rtf, so a fresh instance's ToString puts "\par" after the presence list.
        ''' </summary>
        Private iOutputFormat As enOutputFormat = enOutputFormat.Rtf
        ''' <summary>
        ''' Specifica il formato di uscita del testo letterale quando richiesto.
        ''' </summary>
        Public Overridable Property OutputFormat() As enOutputFormat
            Get
                Return iOutputFormat
            End Get
            Set(ByVal value As enOutputFormat)
                iOutputFormat = value
            End Set
        End Property

#End Region

#Region "New"
        ''' <summary>
        ''' Starts in the empty state: all flags off, with backing strings "!", and all scores 0.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Parses sVal through the ValoreDB setter, with the same reset-then-read behavior.
        ''' </summary>
        Public Sub New(ByVal sVal As String)
            ValoreDB = sVal
        End Sub
#End Region


    End Class
End Namespace
