' Holds a risk assessment, made of three exposure flags and five integer weights, converts it to
' and from a compact stored string, and turns it into localized labels, status images and a
' one-line readable summary. The ValoreDB getter writes the string, and its setter (also used by
' the string constructor) reads it back into the same private fields. The flag and weight
' properties are the single store that the description, icon, IsNULL and ToString members read.
' ToStringExternal parses any stored string on its own, using only OutputFormat from the instance,
' so it can describe values that were never loaded.
Imports Jallavik.Framework.App

Namespace UI


    Public Class clStimaParser
        Inherits Object

        'effetto
        Private sAmbiente As String = "!"
        Private sBeni As String = "!"
        Private sPersone As String = "!"

        'dati op-zx
        Private iGValue As Integer = 0
        ''' <summary>
        ''' The five weights start at zero, which every description and IsNULL treat as "not
        ''' defined".
        ''' </summary>
        Private iFValue As Integer = 0
        Private iPValue As Integer = 0
        Private iEValue As Integer = 0
        Private iRValue As Integer = 0

        ''' <summary>
        ''' Rich text is the default, so ToStringExternal ends the exposure line with "\par" unless
        ''' the caller changes OutputFormat.
        ''' </summary>
        Private iOutputFormat As enOutputFormat = enOutputFormat.Rtf


        ''' <summary>
        ''' The Boolean flag properties hide the character fields: setting True stores the letter
        ''' and False stores "!", which keeps ValoreDB's three-character prefix a fixed width.
        ''' </summary>
        Public Property flAmbiente As Boolean
            Get
                Return (sAmbiente = "A")
            End Get
            Set(value As Boolean)
                If value Then
                    sAmbiente = "A"
                Else
                    sAmbiente = "!"
                End If
            End Set
        End Property

        Public Property flBeni As Boolean
            Get
                Return (sBeni = "B")
            End Get
            Set(value As Boolean)
                If value Then
                    sBeni = "B"
                Else
                    sBeni = "!"
                End If
            End Set
        End Property

        Public Property flPersone As Boolean
            Get
                Return (sPersone = "P")
            End Get
            Set(value As Boolean)
                If value Then
                    sPersone = "P"
                Else
                    sPersone = "!"
                End If
            End Set
        End Property


        Public Property GValue As Integer
            Get
                Return iGValue
            End Get
            Set(value As Integer)
                iGValue = value
            End Set
        End Property

        Public Property FValue As Integer
            Get
                Return iFValue
            End Get
            Set(value As Integer)
                iFValue = value
            End Set
        End Property

        Public Property PValue As Integer
            Get
                Return iPValue
            End Get
            Set(value As Integer)
                iPValue = value
            End Set
        End Property

        Public Property EValue As Integer
            Get
                Return iEValue
            End Get
            Set(value As Integer)
                iEValue = value
            End Set
        End Property

        Public Property RValue As Integer
            Get
                Return iRValue
            End Get
            Set(value As Integer)
                iRValue = value
            End Set
        End Property

        ''' <summary>
        ''' Only 0, 1, 2 and 4 have their own labels; any other value, 3 included, falls to the
        ''' generic "Gravità: n" text.
        ''' </summary>
        Public ReadOnly Property GDs As String
            Get
                Select Case GValue
                    Case 0
                        Return BaseApp.GetString("Non definito")
                    Case 1
                        Return BaseApp.GetString("Leggero e reversibile")
                    Case 2
                        Return BaseApp.GetString("Serio e irreversibile")
                    Case 4
                        Return BaseApp.GetString("Gravissimo o mortale")
                    Case Else
                        Return BaseApp.GetString("Gravità") & ": " & GValue
                End Select
            End Get
        End Property

        Public ReadOnly Property FDs As String
            Get
                ' A severity of 1 overrides the frequency label whatever FValue holds, so FDs
                ' depends on GValue as well as FValue.
                If GValue = 1 Then Return BaseApp.GetString("Qualsiasi frequenza")

                Select Case FValue
                    Case 0
                        Return BaseApp.GetString("Non definito")
                    Case 1
                        Return BaseApp.GetString("Rara o infrequente")
                    Case 2
                        Return BaseApp.GetString("Frequente o continua")
                    Case Else
                        Return BaseApp.GetString("Frequenza:") & " " & FValue
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Like GDs, the known levels are 0, 1, 2 and 4, and anything else is shown as a number.
        ''' </summary>
        Public ReadOnly Property PDs As String
            Get
                Select Case PValue
                    Case 0
                        Return BaseApp.GetString("Non definito")
                    Case 1
                        Return BaseApp.GetString("Bassa")
                    Case 2
                        Return BaseApp.GetString("Media")
                    Case 4
                        Return BaseApp.GetString("Alta")
                    Case Else
                        Return BaseApp.GetString("Probabilità") & ": " & PValue
                End Select
            End Get
        End Property

        Public ReadOnly Property EDs As String
            Get
                Select Case EValue
                    Case 0
                        Return BaseApp.GetString("Non definito")
                    Case 1
                        Return BaseApp.GetString("Si, è possibile evitare il danno")
                    Case 2
                        Return BaseApp.GetString("No, non è possibile evitare il danno")
                    Case Else
                        Return BaseApp.GetString("Possibilità") & ": " & EValue
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Default indexed property, so an instance can be indexed with a letter directly; the
        ''' match ignores case, an unknown letter gives an empty string and a Nothing letter throws
        ''' on ToUpper.
        ''' </summary>
        Default Public Overridable ReadOnly Property VoceTitolo(sLettera As String) As String
            Get
                Select Case sLettera.ToUpper
                    Case "G"
                        Return BaseApp.GetString("Gravità del danno")
                    Case "F"
                        Return BaseApp.GetString("Frequenza di esposizione")
                    Case "P"
                        Return BaseApp.GetString("Probabilità che si verifichi l'evento in grado di provocare il danno")
                    Case "E"
                        Return BaseApp.GetString("Possibilità di evitare il danno")
                    Case "R"
                        Return BaseApp.GetString("Rischio calcolato")
                End Select
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Letter-keyed access to the five weights, ignoring case; an unknown letter reads as 0 and
        ''' is silently ignored on write.
        ''' </summary>
        Public Overridable Property SingleValue(sLettera As String) As Integer
            Get
                Select Case sLettera.ToUpper
                    Case "G"
                        Return GValue
                    Case "F"
                        Return FValue
                    Case "P"
                        Return PValue
                    Case "E"
                        Return EValue
                    Case "R"
                        Return RValue
                End Select
                Return 0
            End Get
            Set(value As Integer)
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
        ''' Enum-keyed twin of the letter overload, used by the ValoreDB getter and SetNull loops so
        ''' that they can walk the weights by index.
        ''' </summary>
        Public Overridable Property SingleValue(iIndice As enRischioPesoIndice) As Integer
            Get
                Select Case iIndice
                    Case enRischioPesoIndice.Gravita
                        Return GValue
                    Case enRischioPesoIndice.Frequenza
                        Return FValue
                    Case enRischioPesoIndice.Probabilita
                        Return PValue
                    Case enRischioPesoIndice.Evitabilita
                        Return EValue
                    Case enRischioPesoIndice.Rischio
                        Return RValue
                End Select
                Return 0
            End Get
            Set(value As Integer)
                Select Case iIndice
                    Case enRischioPesoIndice.Gravita : GValue = value
                    Case enRischioPesoIndice.Frequenza : FValue = value
                    Case enRischioPesoIndice.Probabilita : PValue = value
                    Case enRischioPesoIndice.Evitabilita : EValue = value
                    Case enRischioPesoIndice.Rischio : RValue = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Risk bands: 0 is undefined, 1 to 8 acceptable, 9 to 16 controllable, and anything above
        ''' 16 or below zero counts as not acceptable, because negatives fail both range tests.
        ''' </summary>
        Public ReadOnly Property RDs As String
            Get
                If (RValue = 0) Then Return BaseApp.GetString("Rischio non definito")
                If (RValue > 0 And RValue <= 8) Then Return BaseApp.GetString("Rischio accettabile")
                If (RValue > 8 And RValue <= 16) Then Return BaseApp.GetString("Rischio controllabile")
                Return BaseApp.GetString("Rischio non accettabile")
            End Get
        End Property

        ''' <summary>
        ''' Uses the same bands as RDs, so the image and the text always agree for a given RValue.
        ''' </summary>
        Public ReadOnly Property RIcon As Image
            Get
                If (RValue = 0) Then Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoZZZs16
                If (RValue > 0 And RValue <= 8) Then Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoTERs16
                If (RValue > 8 And RValue <= 16) Then Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoBLOs16
                Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoDELs16
            End Get
        End Property

        ''' <summary>
        ''' Same band logic as RIcon, choosing from the s24 resource set.
        ''' </summary>
        Public ReadOnly Property RIcon24 As Image
            Get
                If (RValue = 0) Then Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoZZZs24
                If (RValue > 0 And RValue <= 8) Then Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoTERs24
                If (RValue > 8 And RValue <= 16) Then Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoBLOs24
                Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoDELs24
            End Get
        End Property

        ''' <summary>
        ''' Builds the stored form: the three flag characters followed by "&amp;" and a two-digit
        ''' weight for every index from Gravita to Rischio. For example, with the environment and
        ''' people flags set and weights 2, 1, 2, 1, 8 in that order, the result is
        ''' "A!P&amp;02&amp;01&amp;02&amp;01&amp;08".
        ''' </summary>
        Public Overridable Property ValoreDB As String
            Get
                Dim sOutput As String = String.Empty
                Dim sA1 As String
                Dim i As enRischioPesoIndice

                sA1 = sAmbiente & sBeni & sPersone

                ' The weights come out in the enum's numeric order, and the setter and
                ' ToStringExternal read them back in that same order.
                For i = enRischioPesoIndice.Gravita To enRischioPesoIndice.Rischio
                    sOutput = sOutput & "&" & SingleValue(i).ToString("00")
                Next

                sOutput = sA1 & sOutput

                Return sOutput

            End Get
            Set(value As String)
                ' A Nothing value throws here on Trim, while an empty or all-blank string just
                ' clears the state.
                Dim s0 As String = value.Trim

                If s0 = String.Empty Then
                    SetNull()
                    Exit Property
                End If

                ' Clearing first means that any flag letter or weight missing from the input stays
                ' off or zero instead of keeping an earlier value.
                SetNull()

                Dim sA0, sB0 As String
                Dim ii As Integer

                ' The first three characters are the flag letters and the rest holds the
                ' "&"-prefixed weights.
                sA0 = Left(s0, 3)
                sB0 = Mid(s0, 4)

                ii = 1
                Dim i As enRischioPesoIndice
                Dim sTemp As String
                Dim sVal As String

                For i = enRischioPesoIndice.Gravita To enRischioPesoIndice.Rischio


                    ' Each pass searches from just after the previous "&". Once no "&" is found,
                    ' ii becomes 0 and the guard stops all further searching, so every remaining
                    ' weight is left at 0.
                    If ii >= 1 Then ii = InStr(ii, sB0, "&")
                    sTemp = String.Empty
                    sVal = CStr(0)

                    If ii >= 1 Then
                        ' The weight is the two characters right after "&", so values survive a
                        ' round trip only within 0 to 99; a three-digit value such as 100 reads
                        ' back as 10.
                        ii = ii + 1
                        sTemp = Trim(Mid(sB0, ii, 2))
                    End If

                    ' Non-numeric or missing digits become 0, so a damaged string loads as
                    ' undefined weights instead of raising an error.
                    If Not IsNumeric(sTemp) Then
                        sVal = CStr(0)
                    Else
                        sVal = CStr(CInt(sTemp))
                    End If

                    Select Case i
                        Case enRischioPesoIndice.Gravita : GValue = CInt(sVal)
                        Case enRischioPesoIndice.Frequenza : FValue = CInt(sVal)
                        Case enRischioPesoIndice.Probabilita : PValue = CInt(sVal)
                        Case enRischioPesoIndice.Evitabilita : EValue = CInt(sVal)
                        Case enRischioPesoIndice.Rischio : RValue = CInt(sVal)
                    End Select

                Next

                Dim sA1 As String
                Dim j As Integer

                sA1 = String.Empty

                ' The flag letters are matched in any position and in either case; "!" or any
                ' other character leaves that flag as SetNull left it.
                For j = 1 To 3
                    Select Case UCase(Mid(sA0, j, 1))
                        Case "A" : flAmbiente = True
                        Case "B" : flBeni = True
                        Case "P" : flPersone = True
                    End Select
                Next



            End Set
        End Property

        ''' <summary>
        ''' True only when all three flags are off and all five weights are zero, which is the state
        ''' SetNull and an empty ValoreDB produce.
        ''' </summary>
        Public Overridable ReadOnly Property IsNULL As Boolean
            Get
                Return (Not flAmbiente And Not flBeni And Not flPersone And EValue = 0 And FValue = 0 And GValue = 0 And PValue = 0 And RValue = 0)
            End Get
        End Property

        ''' <summary>
        ''' Goes through the Boolean properties so that the flag fields get "!" and not an empty
        ''' string, keeping the getter's prefix three characters long.
        ''' </summary>
        Public Overridable Sub SetNull()
            flAmbiente = False
            flBeni = False
            flPersone = False
            For i As enRischioPesoIndice = enRischioPesoIndice.Gravita To enRischioPesoIndice.Rischio
                SingleValue(i) = 0
            Next

        End Sub

        ''' <summary>
        ''' Describes the current state by serializing it first and then parsing that string, so it
        ''' shows exactly what ValoreDB would store.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return ToStringExternal(ValoreDB, 1)
        End Function

        Public Overridable Function ToStringExternal(sVal As String) As String
            Return ToStringExternal(sVal, 1)
        End Function

        ''' <summary>
        ''' Parses the given string with the same "&amp;" scanning as the ValoreDB setter but never
        ''' touches the instance's fields. The result has the form "G(02) × F(01) × P(02) × E(01) =
        ''' R(08): Rischio accettabile", with any exposure line placed in front; iVersion does not
        ''' change the output.
        ''' </summary>
        Public Overridable Function ToStringExternal(sVal As String, iVersion As Integer) As String
            Dim sOutput As String = String.Empty

            Try

                Dim sA0 As String


                ' An empty input returns an empty summary, and a Nothing input compares equal to
                ' String.Empty in Visual Basic, so it also returns empty.
                If sVal = String.Empty Then
                    sOutput = String.Empty
                    Return sOutput
                End If

                sA0 = Left(sVal, 3)

                Dim sB0 As String
                Dim iPos2 As Integer

                sB0 = Mid(sVal, 4)

                iPos2 = 1
                Dim sTemp As String

                For i As enRischioPesoIndice = enRischioPesoIndice.Gravita To enRischioPesoIndice.Rischio

                    ' A missing "&" stops the scan for good, just as in the setter, so the later
                    ' weights show as ND.
                    If iPos2 >= 1 Then iPos2 = InStr(iPos2, sB0, "&")

                    sTemp = String.Empty

                    If iPos2 >= 1 Then
                        iPos2 = iPos2 + 1
                        sTemp = Trim(Mid(sB0, iPos2, 2))
                    End If

                    ' Both unreadable digits and an exact "00" are shown as ND. Because of that,
                    ' "Rischio non calcolato" is reached only for a zero written another way, such
                    ' as a lone "0", while "00" gives "Non definito.".
                    If Not IsNumeric(sTemp) Or sTemp = "00" Then sTemp = "ND"

                    Select Case i
                        Case enRischioPesoIndice.Gravita
                            sOutput = "G(" & sTemp & ") " & Chr(215) & " "

                        Case enRischioPesoIndice.Frequenza
                            sOutput = sOutput & "F(" & sTemp & ") " & Chr(215) & " "

                        Case enRischioPesoIndice.Probabilita
                            sOutput = sOutput & "P(" & sTemp & ") " & Chr(215) & " "

                        Case enRischioPesoIndice.Evitabilita
                            sOutput = sOutput & "E(" & sTemp & ") = "

                        Case enRischioPesoIndice.Rischio

                            'calcolo rischio
                            Dim sTemp1 As String = ""
                            Dim iTemp As Integer = 0
                            ' The band thresholds repeat RDs, but they work on the parsed text
                            ' rather than on RValue.
                            If Not IsNumeric(sTemp) Then
                                sTemp1 = BaseApp.GetString("Non definito") & "."
                            Else
                                iTemp = CInt(sTemp)
                                If (iTemp = 0) Then
                                    sTemp1 = BaseApp.GetString("Rischio non calcolato")
                                ElseIf (iTemp > 0 And iTemp <= 8) Then
                                    sTemp1 = BaseApp.GetString("Rischio accettabile")
                                ElseIf (iTemp > 8 And iTemp <= 16) Then
                                    sTemp1 = BaseApp.GetString("Rischio controllabile")
                                Else
                                    sTemp1 = BaseApp.GetString("Rischio non accettabile")
                                End If
                            End If

                            'fine calcolo rischio
                            sOutput = sOutput & "R(" & sTemp & "): " & sTemp1

                    End Select

                Next


                Dim sA1 As String

                sA1 = String.Empty

                ' Builds a comma list of the exposures in the order their letters appear,
                ' capitalizing only the first; for "A!P" it gives "Ambiente, persone", using the
                ' localized strings.
                For i As Integer = 1 To 3
                    Select Case UCase(Mid(sA0, i, 1))
                        Case "A"
                            If sA1 = String.Empty Then
                                sA1 = BaseApp.GetString("Ambiente")
                            Else
                                sA1 = sA1 & ", " & BaseApp.GetString("Ambiente").ToLower
                            End If

                        Case "B"
                            If sA1 = String.Empty Then
                                sA1 = BaseApp.GetString("Beni")
                            Else
                                sA1 = sA1 & ", " & BaseApp.GetString("Beni").ToLower
                            End If

                        Case "P"
                            If sA1 = String.Empty Then
                                sA1 = BaseApp.GetString("Persone")
                            Else
                                sA1 = sA1 & ", " & BaseApp.GetString("Persone").ToLower
                            End If
                    End Select
                Next

                If sA1 <> String.Empty Then
                    Dim sRet As String

                    sRet = String.Empty

                    ' PlainText adds no break token, so only vbCrLf separates the exposure line
                    ' from the weights.
                    If Me.OutputFormat = enOutputFormat.Rtf Then
                        sRet = "\par"
                    ElseIf Me.OutputFormat = enOutputFormat.SimpleHtml Then
                        sRet = "<br />"
                    ElseIf Me.OutputFormat = enOutputFormat.FullHtml Then
                        sRet = "<br>"
                    End If

                    ' The exposure line is prepended only when at least one flag letter is
                    ' present; with no flags the summary is just the weight formula.
                    sA1 = "(" & sA1 & ")" & sRet & vbCrLf
                    sOutput = sA1 & sOutput
                End If
            Catch ex As Exception
                ' Any exception during parsing is logged through the application logger and yields
                ' an empty summary instead of propagating to the caller.
                sOutput = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return sOutput

        End Function


        ''' <summary>
        ''' Gives 0 for an empty assessment and 1 for anything else.
        ''' </summary>
        Public Overridable ReadOnly Property Version As Integer
            Get
                If Not IsNULL Then Return 1
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Tells a stored string in the "&amp;" format (1) from one without any "&amp;" (0); a
        ''' Nothing argument throws on Contains.
        ''' </summary>
        Public Overridable ReadOnly Property Version(sVal As String) As Integer
            Get
                If sVal.Contains("&") = True Then Return 1
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Chooses the line-break token ToStringExternal puts after the exposure line: none,
        ''' "\par", "&lt;br /&gt;" or "&lt;br&gt;".
        ''' </summary>
        Public Enum enOutputFormat As Integer
            PlainText = 0
            Rtf = 1
            SimpleHtml = 2
            FullHtml = 3
        End Enum

        Public Overridable Property OutputFormat As enOutputFormat
            Get
                Return iOutputFormat
            End Get
            Set(value As enOutputFormat)
                iOutputFormat = value
            End Set
        End Property

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Loads the assessment through the ValoreDB setter, so an empty string gives the null
        ''' state and a Nothing string throws.
        ''' </summary>
        Public Sub New(sVal As String)
            MyBase.New()
            Me.ValoreDB = sVal
        End Sub


    End Class

End Namespace
