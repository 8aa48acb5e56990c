' Holds document counts for one type code across four states, picks a display icon from that code,
' and derives each state's share of a total. Counters are set directly or through the default
' indexed property with indices 1 to 4. The total and the shares are recomputed on every read from
' the current counters, so nothing cached has to be kept in sync. The type code is fixed at
' construction, while its description starts equal to it and can be replaced.
Namespace AdminLTE.Core

    Public Class clDocumentCount

        Private ReadOnly sTipo As String
        Private sTipoDS As String
        Private iStatoCRE As Integer
        Private iStatoTER As Integer
        Private iStatoBLO As Integer
        Private iStatoDEL As Integer

        Public ReadOnly Property Tipo As String
            Get
                Return Me.sTipo
            End Get
        End Property

        Public Property TipoDS As String
            Get
                Return Me.sTipoDS
            End Get
            Set(value As String)
                Me.sTipoDS = value
            End Set
        End Property

        ''' <summary>
        ''' The code is matched case-insensitively through ToUpperInvariant, so Tipo must not be
        ''' Nothing; unmatched codes keep the fa_file_alt default.
        ''' </summary>
        Public ReadOnly Property Icon As Enums.enSymbolsAwesome
            Get
                Dim eRes As Enums.enSymbolsAwesome = Enums.enSymbolsAwesome.fa_file_alt
                Select Case Me.Tipo.ToUpperInvariant
                    Case "RAI"
                        eRes = Enums.enSymbolsAwesome.fa_file_alt
                    Case "RAA"
                        eRes = Enums.enSymbolsAwesome.fa_file_alt
                    Case "RAX"
                        eRes = Enums.enSymbolsAwesome.fa_file_alt
                    Case "RIX"
                        eRes = Enums.enSymbolsAwesome.fa_fire
                    Case "PRX"
                        eRes = Enums.enSymbolsAwesome.fa_file_alt
                    Case "CALVIVAN"
                        eRes = Enums.enSymbolsAwesome.fa_trash
                    Case "ONU"
                        eRes = Enums.enSymbolsAwesome.fa_radiation_alt
                    Case "ESE"
                        eRes = Enums.enSymbolsAwesome.fa_calculator
                    Case "CLA"
                        eRes = Enums.enSymbolsAwesome.fa_star
                    Case "ALL"
                        eRes = Enums.enSymbolsAwesome.fa_database
                End Select
                Return eRes
            End Get
        End Property

        ''' <summary>
        ''' Indices 1 to 4 map to CRE, TER, BLO and DEL. Setting any other index is ignored, while
        ''' reading one returns StatoTOT; with counts 3, 1 and 0, index 0 reads 4.
        ''' </summary>
        Default Public Property Stato(ByVal iIndex As Integer) As Integer
            Set(value As Integer)
                Select Case iIndex
                    Case 1 : Me.StatoCRE = value
                    Case 2 : Me.StatoTER = value
                    Case 3 : Me.StatoBLO = value
                    Case 4 : Me.StatoDEL = value
                    Case Else
                        ' NOT MANAGED! 
                End Select
            End Set
            Get
                Dim iRes As Integer
                Select Case iIndex
                    Case 1 : iRes = Me.StatoCRE
                    Case 2 : iRes = Me.StatoTER
                    Case 3 : iRes = Me.StatoBLO
                    Case 4 : iRes = Me.StatoDEL
                    Case Else
                        iRes = Me.StatoTOT
                End Select
                Return iRes
            End Get
        End Property

        ''' <summary>
        ''' Uses the same index mapping as Stato, but index 4 returns &amp;HFF rather than a
        ''' computed share, and any other index returns 100.
        ''' </summary>
        Public ReadOnly Property StatoPercentuage(ByVal iIndex As Integer) As Byte
            Get
                Dim bRes As Byte
                Select Case iIndex
                    Case 1 : bRes = Me.StatoCREPercentuage
                    Case 2 : bRes = Me.StatoTERPercentuage
                    Case 3 : bRes = Me.StatoBLOPercentuage
                    Case 4 : bRes = &HFF
                    Case Else : bRes = 100
                End Select
                Return bRes
            End Get
        End Property

        Public Property StatoCRE As Integer
            Get
                Return Me.iStatoCRE
            End Get
            Set(value As Integer)
                Me.iStatoCRE = value
            End Set
        End Property

        Public Property StatoTER As Integer
            Get
                Return Me.iStatoTER
            End Get
            Set(value As Integer)
                Me.iStatoTER = value
            End Set
        End Property

        Public Property StatoBLO As Integer
            Get
                Return Me.iStatoBLO
            End Get
            Set(value As Integer)
                Me.iStatoBLO = value
            End Set
        End Property

        Public Property StatoDEL As Integer
            Get
                Return Me.iStatoDEL
            End Get
            Set(value As Integer)
                Me.iStatoDEL = value
            End Set
        End Property

        ''' <summary>
        ''' Sums only CRE, TER and BLO and leaves StatoDEL out, so the three percentage properties
        ''' share this base.
        ''' </summary>
        Public ReadOnly Property StatoTOT As Integer
            Get
                Return Me.StatoCRE + Me.StatoTER + Me.StatoBLO
            End Get
        End Property

        Public ReadOnly Property StatoCREPercentuage As Byte
            Get
                Dim bRes As Byte
                Dim iTot As Integer = Me.StatoTOT
                ' The zero checks prevent division by zero. The division is floating point, and
                ' CByte rounds half to even, so 1 of 3 gives 33.33 → 33 and 1 of 8 gives 12.5 →
                ' 12. With non-negative counters the share stays between 0 and 100 and fits in a
                ' Byte.
                If iTot = 0 Or Me.StatoCRE = 0 Then
                    bRes = 0
                Else
                    bRes = CByte(100 * Me.StatoCRE / iTot)
                End If
                Return bRes
            End Get
        End Property

        Public ReadOnly Property StatoTERPercentuage As Byte
            Get
                Dim bRes As Byte
                Dim iTot As Integer = Me.StatoTOT
                ' Uses the same rule as the CRE share. Because each share is rounded on its own,
                ' the three need not sum to 100: with counts 1, 1 and 1 each reads 33, for a sum
                ' of 99.
                If iTot = 0 Or Me.StatoTER = 0 Then
                    bRes = 0
                Else
                    bRes = CByte(100 * Me.StatoTER / iTot)
                End If
                Return bRes
            End Get
        End Property

        Public ReadOnly Property StatoBLOPercentuage As Byte
            Get
                Dim bRes As Byte
                Dim iTot As Integer = Me.StatoTOT
                If iTot = 0 Or Me.StatoBLO = 0 Then
                    bRes = 0
                Else
                    bRes = CByte(100 * Me.StatoBLO / iTot)
                End If
                Return bRes
            End Get
        End Property

        ''' <summary>
        ''' All counters start at zero, so StatoTOT and every computed share read 0 until counts are
        ''' set.
        ''' </summary>
        Public Sub New(ByVal sTipoNEW As String)
            Me.sTipo = sTipoNEW
            Me.sTipoDS = sTipoNEW
            Me.iStatoCRE = 0
            Me.iStatoTER = 0
            Me.iStatoBLO = 0
            Me.iStatoDEL = 0
        End Sub

    End Class

End Namespace
