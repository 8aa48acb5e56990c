' Builds display values and classifications for rows of cemfuDataSet, plus the list of conformity
' procedures for a report header. FullName joins the entry's code, title and revision into one
' label. IsCapitolo and IsSistema sort an entry by its trimmed, upper-cased Tipo code.
' ProcedureDisponibili reads the row's directive GUID and two Annex flags and returns ordered
' (label, text) pairs. The first pair states whether the machine falls under the Annex, and the
' pairs after it list the procedures open to it. None of these members write to the row, so
' callers can read them in any order.
Option Strict Off
Option Explicit On

Imports System.Text

' Members of cemfuDataSet's rows that their callers use beside the generated ones: the technical
' file entry's name and kind (chapter, system entry), and the conformity procedures of the report
' header, which has the same directive and Annex columns as Macchina.

Partial Public Class cemfuDataSet
    
    Partial Public Class FascicoloTecnicoRow
        
        ''' <summary>Code, title and revision of the entry, as shown in lists and prints.</summary>
        Public Overridable ReadOnly Property FullName As String
            Get
                ' Without a code there is no label at all, even if Titolo or Revisione are set.
                If IsCINull() Then
                    Return String.Empty
                End If
                ' The code always starts the label. Title and revision are appended only when they
                ' are non-null and non-empty, so a missing title leaves no stray " - ".
                Dim strTMP As New StringBuilder(CI)
                If Not IsTitoloNull() AndAlso Titolo.Length > 0 Then
                    strTMP.AppendFormat(" - {0}", Titolo)
                End If
                If Not IsRevisioneNull() AndAlso Revisione.Length > 0 Then
                    strTMP.AppendFormat(" rev. {0}", Revisione)
                End If
                ' For example, CI "A1", Titolo "Intro" and Revisione "2" give "A1 - Intro rev. 2".
                ' With an empty Titolo the result is "A1 rev. 2".
                Return strTMP.ToString()
            End Get
        End Property
        
        ''' <summary>The entry is a chapter of the technical file (its Tipo is a chapter group).</summary>
        Public Overridable ReadOnly Property IsCapitolo As Boolean
            Get
                ' A null Tipo becomes an empty string, which matches no case and gives False.
                ' Trimming and upper-casing let " cap " match "CAP".
                Select Case If(IsTipoNull(), String.Empty, Tipo.Trim.ToUpperInvariant)
                    Case "CAP", "FT1", "FT2", "S10", "S20", "S30", "S40", "S50", "S60"
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        
        ''' <summary>The entry is one of the program's own documents or chapters (its Tipo is a system group).</summary>
        Public Overridable ReadOnly Property IsSistema As Boolean
            Get
                ' The FT1, FT2 and S10 to S60 codes also appear in IsCapitolo, so those entries
                ' are both chapters and system entries. "CAP" is a chapter only, and the remaining
                ' codes here are system entries only.
                Select Case If(IsTipoNull(), String.Empty, Tipo.Trim.ToUpperInvariant)
                    Case "FT1", "FT2", "S10", "S20", "S30", "S40", "S50", _
                         "AS1", "AS2", "AX1", "AX2", "DC1", "DC2", "DC3", "DF1", "DF2", _
                         "DI2", "MC1", "MC2", "N01", "N02", "S60", "CKL"
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property
    End Class
    
    Partial Public Class ReportHeaderViewerRow
        
        ''' <summary>
        ''' Each tuple is (label, text). Item1 is empty for the opening Annex statement, and is
        ''' "1.", "2.", … or "-" for each procedure after it.
        ''' </summary>
        Public Overridable ReadOnly Property ProcedureDisponibili() As System.Tuple(Of String, String)()
            Get
                ' The list starts with room for 5 items; the longest branch adds 5 (statement plus
                ' four procedures).
                Dim lstResult As New List(Of System.Tuple(Of String, String))(5)

                Try
                    ' A null flag counts as False, so a row with no Annex data takes the "not in
                    ' Annex" path.
                    Dim bFlagAllegatoIV As Boolean = (Not IsflAllegatoIVNull() AndAlso flAllegatoIV)
                    Dim bFlagNormeArm As Boolean = (Not IsflNormeANull() AndAlso flNormeA)
                    ' A null directive becomes Guid.Empty, which the first branch accepts.
                    Dim gDir As Guid = If(IsGUIDDirettivaNull(), Guid.Empty, GUIDDirettiva)

                    ' An empty directive, or this one specific directive GUID, takes the first
                    ' procedure set. For example, flAllegatoIV True and flNormeA False give ("",
                    ' "La macchina rientra in Allegato IV") and then ("1.", "Esame per la
                    ' certificazione Allegato VI").
                    If gDir = Guid.Empty OrElse gDir = New Guid("d2b152f0-f6e7-44db-ac36-d1d35eb460cc") Then

                        If bFlagAllegatoIV Then

                            lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina rientra in Allegato IV"))

                            If bFlagNormeArm Then

                                lstResult.Add(New Tuple(Of String, String)("1.", "Organismo notificato"))

                            Else

                                lstResult.Add(New Tuple(Of String, String)("1.", "Esame per la certificazione Allegato VI"))

                            End If
                        Else

                            lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina non rientra in Allegato IV"))

                            If bFlagNormeArm Then

                                lstResult.Add(New Tuple(Of String, String)("1.", "Autocertificazione"))

                            Else

                                lstResult.Add(New Tuple(Of String, String)("1.", "Autocertificazione"))

                            End If

                        End If

                    ElseIf gDir = New Guid("e4dec147-5484-4515-8c5a-f87bd4d7ea0d") OrElse gDir = New Guid("68e00512-d3bb-457c-8f78-44461c2a1fd9") Then

                        ' The second procedure set, for the two directive GUIDs named above. Here
                        ' the flNormeA flag decides whether Annex VIII internal control is offered
                        ' in addition to Annexes IX and X.
                        If bFlagAllegatoIV Then

                            lstResult.Add(New Tuple(Of String, String)(String.Empty, "La macchina rientra in Allegato IV"))

                            If bFlagNormeArm Then

                                lstResult.Add(New Tuple(Of String, String)("1.", "Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
                                lstResult.Add(New Tuple(Of String, String)("2.", "Esame per la certificazione CE del tipo di cui all'All. IX."))
                                lstResult.Add(New Tuple(Of String, String)("3.", "Garanzia qualità totale di cui all'All. X."))

                            Else

                                lstResult.Add(New Tuple(Of String, String)("1.", "Esame per la certificazione CE del tipo di cui all'All. IX."))
                                lstResult.Add(New Tuple(Of String, String)("2.", "Garanzia qualità totale di cui all'All. X."))

                            End If

                        Else

                            lstResult.Add(New Tuple(Of String, String)(String.Empty, "La macchina non rientra in Allegato IV"))

                            If bFlagNormeArm Then

                                lstResult.Add(New Tuple(Of String, String)("1.", "Controllo interno della fabbricazione della macchina di cui all'All. VIII."))

                            Else

                                lstResult.Add(New Tuple(Of String, String)("1.", "Controllo interno della fabbricazione della macchina di cui all'All. VIII."))

                            End If

                        End If
                    Else


                        ' Any other directive GUID lands here. In this branch the Annex flag alone
                        ' is not enough: a GUIDAllegatoIV must also be set.
                        If bFlagAllegatoIV Then

                            Dim gPar As Guid = If(IsGUIDAllegatoIVNull(), Guid.Empty, GUIDAllegatoIV)

                            ' With the flag set but no GUIDAllegatoIV, the machine is reported as
                            ' outside Annex I, with module A only.
                            If Not IsGUIDAllegatoIVNull() Then

                                ' Guid.ToString gives lowercase hex, so after upper-casing this
                                ' test is true when the GUID's first hex digit is "a". Any other
                                ' first digit is treated as Part B.
                                If gPar.ToString().Substring(0, 1).ToUpperInvariant() = "A" Then

                                    lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina rientra in Allegato I Parte A"))

                                    lstResult.Add(New System.Tuple(Of String, String)("-", "Esame UE del tipo (modulo B) allegato VII + Conformità al tipo basata sul controllo interno della produzione (modulo C) allegato VIII."))

                                Else

                                    lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina rientra in Allegato I Parte B"))

                                    lstResult.Add(New System.Tuple(Of String, String)("-", "Controllo interno produzione (modulo A) allegato VI."))
                                    lstResult.Add(New System.Tuple(Of String, String)("-", "Esame UE del tipo (modulo B) allegato VII + Conformità al tipo basata sul controllo interno della produzione (modulo C) allegato VIII."))

                                End If

                                ' Both Part A and Part B end with modules H and G, after their own
                                ' first procedures.
                                lstResult.Add(New System.Tuple(Of String, String)("-", "Garanzia qualità totale (modulo H) allegato IX."))
                                lstResult.Add(New System.Tuple(Of String, String)("-", "Verifica di un unico prodotto (modulo G) di cui all'allegato X."))

                            Else

                                lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina non rientra in Allegato I"))
                                lstResult.Add(New System.Tuple(Of String, String)("-", "Controllo interno produzione (modulo A) allegato VI."))

                            End If

                        Else

                            lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina non rientra in Allegato I"))
                            lstResult.Add(New System.Tuple(Of String, String)("-", "Controllo interno produzione (modulo A) allegato VI."))

                        End If

                    End If


                Catch ex As Exception
                    ' Any failure while reading the row yields an empty array, never a partial
                    ' list.
                    lstResult.Clear()
                End Try

                Return lstResult.ToArray()
            End Get
        End Property
    End Class
    
End Class
