' Holds one machine risk estimate made of severity, frequency, probability and avoidance scores,
' plus a class that is the sum of the last three. That class then selects the required action, a
' suggested PL letter and a suggested SIL digit. The estimate round-trips through a fixed-width
' text record that starts with HEADERCODE: the Source getter writes it, the setter clears the
' fields with SetNull and reads them back, and ToFormattedString reparses that same record to
' build a readable summary. DrawTable prints the values into a table image at cell positions taken
' from the shared InternalCells grid, which is built once on first read. ToImage stacks the
' summary text, that table and the Name caption into one bitmap. Setting the scores does not
' update CLValue; CalculateRisk, or ConvertFromCALVIVAN, which calls it, must run before the class
' or anything derived from it is read, unless the class is set directly or parsed.
Option Explicit On
Option Strict On

Imports System.Text
Imports System.Drawing
Imports Jallavik.Framework
Imports Jallavik.Macchine.Core.UI.Interfaces

Namespace UI
    Public Class clISOStimaParser
        Implements IStimaParser

        ' ISO/TR 14121-2:2013 p. 6.5 Metodo ibrido
        Public Const HEADERCODE As String = "SRv3"
        ''' <summary>
        ''' Width of each numeric field and of the PL and SIL codes. Values are written zero-padded
        ''' to this width, and the parser reads exactly two characters per field (three for the
        ''' people code), so fields must keep this width.
        ''' </summary>
        Public Const TOKENSIZE As Integer = 2
        ''' <summary>
        ''' Field separator written by the Source getter. Both parse loops search for a literal ";"
        ''' instead of this constant, so the two must change together.
        ''' </summary>
        Public Const SEPARATOR As String = ";"
        ''' <summary>
        ''' Ends the field list; all text after its first occurrence is the free comment.
        ''' </summary>
        Public Const COMMENTCODE As String = ";//"
        Private Const FORMATMASK As String = "{0}: {1}"

        ''' <summary>
        ''' Each severity multiplied by 16 (1 → 16 … 4 → 64): the shifted form that ActionRequired,
        ''' PLDefault, SILDefault and SeDs accept alongside the plain 1 to 4.
        ''' </summary>
        Private Enum enISORischioSeverityMask As Byte
            Se1 = 16
            Se2 = 32
            Se3 = 48
            Se4 = 64
        End Enum

        ''' <summary>
        ''' Numbers the record's fields in serialized order. Loops use [Enum].GetValues, which
        ''' returns the members sorted by value, and the Source getter steps from Severity To
        ''' ClassCL numerically, so renumbering these changes the text layout and breaks old
        ''' records.
        ''' </summary>
        Private Enum enISOSingleItem
            People = 9
            Severity = 10
            Frequency = 11
            Probability = 12
            Avoidance = 13
            ClassCL = 14
            PL = 15
            SIL = 16
        End Enum

        Private Shared tableInternalCells As DataTable
        ''' <summary>
        ''' Cell geometry shared by every instance, built on first read. If building fails the field
        ''' stays Nothing, so the next read tries again, and DrawTable's own exception handler
        ''' absorbs the failure.
        ''' </summary>
        Protected Shared ReadOnly Property InternalCells() As DataTable
            Get
                If (tableInternalCells Is Nothing) Then
                    ' 184 and 30 are the x and y origin of the grid, in pixels of the table image
                    ' that DrawTable writes into.
                    tableInternalCells = InitInternalCells(184, 30)
                End If
                Return tableInternalCells
            End Get
        End Property

#Region "SHARED INIT"

        ''' <summary>
        ''' Builds one row per drawable cell of a 5-row by 9-column grid: column 0 holds severity,
        ''' columns 1 to 5 the class bands, and columns 6 to 8 frequency, probability and avoidance.
        ''' Each row stores the cell rectangle and a byte code, and is keyed by column name plus
        ''' code so that DrawTable can find a cell from a value. Returns Nothing after logging if
        ''' anything throws.
        ''' </summary>
        Protected Shared Function InitInternalCells(iXStart As Integer, iYStart As Integer) As DataTable

            Dim tabCellInfo As DataTable = Nothing

            Try

                tabCellInfo = New DataTable("CelleStimaRischio")

                tabCellInfo.Columns.Add(New DataColumn("CI", GetType(System.String)))
                tabCellInfo.Columns.Add(New DataColumn("x1", GetType(System.Int32)))
                tabCellInfo.Columns.Add(New DataColumn("y1", GetType(System.Int32)))
                tabCellInfo.Columns.Add(New DataColumn("wd", GetType(System.Int32)))
                tabCellInfo.Columns.Add(New DataColumn("hg", GetType(System.Int32)))
                tabCellInfo.Columns.Add(New DataColumn("x2", GetType(System.Int32)))
                tabCellInfo.Columns.Add(New DataColumn("y2", GetType(System.Int32)))
                tabCellInfo.Columns.Add(New DataColumn("CellValue", GetType(System.Byte)))
                tabCellInfo.Columns.Add(New DataColumn("Column", GetType(System.String)))

                ' The composite key requires every (Column, CellValue) pair to be unique. With the
                ' arrays below all pairs differ, and cells whose value is 0 are never added, so
                ' they cannot clash.
                tabCellInfo.PrimaryKey = New DataColumn() {tabCellInfo.Columns("Column"), tabCellInfo.Columns("CellValue")}

                ' Pixel sizes: narrow score cells are 16 wide (avoidance 15), class band cells are
                ' 35 wide, and every row is 14 high.
                Dim iHeightTH As Integer = 16
                Dim iHeightCel As Integer = 35
                Dim iCellHgt As Integer = 14

                ' 45 passes = 5 rows × 9 columns; the running column and row counters, not i,
                ' decide which cell is built.
                Dim iNumRows As Integer = 45
                Const iNumCols As Integer = 9 'TESTA+FR+PR+AV+CL

                Dim iXp1 As Integer = iXStart

                ' Starts one pixel left of the origin because each cell begins at the previous
                ' right edge plus one.
                Dim iXp2 As Integer = iXStart - 1
                Dim iColNum As Integer = 0
                Dim iRowNum As Integer = 0

                ' arrPrima, arrTerzo, arrQuart and arrQuint are indexed by row and give the
                ' severity, frequency, probability and avoidance codes; arrSecond is indexed by
                ' class band and gives each band's upper bound. A 0 leaves the cell out of the
                ' table.
                Dim arrPrima() As Byte = {4, 3, 2, 1, 0}
                Dim arrSecond() As Byte = {4, 7, 10, 13, 15}
                Dim arrTerzo() As Byte = {6, 5, 4, 3, 2}
                Dim arrQuart() As Byte = {5, 4, 3, 2, 1}
                Dim arrQuint() As Byte = {0, 0, 5, 3, 1}

                Const clsZero As Int32 = 0

                For i As Integer = 1 To iNumRows

                    Dim sColname As String = String.Empty
                    Dim bCellValue As Integer = 0
                    ' Cell id written as "column;row", e.g. "3;1" for the third class band of row
                    ' 1.
                    Dim sCI As String = iColNum.ToString & ";" & iRowNum.ToString
                    Dim iwd As Int32 = 0

                    Select Case iColNum

                        Case 0
                            bCellValue = arrPrima(iRowNum)
                            sColname = "Se"
                            iwd = iHeightTH

                        Case 6
                            bCellValue = arrTerzo(iRowNum)
                            sColname = "Fr"
                            iwd = iHeightTH

                        Case 7
                            bCellValue = arrQuart(iRowNum)
                            sColname = "Pr"
                            iwd = iHeightTH

                        Case 8
                            bCellValue = arrQuint(iRowNum)
                            sColname = "Av"
                            iwd = iHeightTH - 1

                        Case Else
                            ' Class bands exist only in rows with a nonzero severity, so row 4
                            ' (severity 0) gets none; its five wide cells are skipped but still
                            ' advance x.
                            If (arrPrima(iRowNum) > clsZero) Then

                                Dim iNumPrev As Integer = iColNum - 1
                                sColname = "CI"
                                ' Code = band bound + severity × 16. Row 1 (severity 3), column 3:
                                ' arrSecond(2) = 10, and 10 + 48 = 58. The ×16 gives each severity
                                ' its own code range (20–31, 36–47, 52–63, 68–79), all above the
                                ' largest score code 6.
                                bCellValue = arrSecond(iNumPrev) + (arrPrima(iRowNum) * 16)

                            End If
                            iwd = iHeightCel

                    End Select

                    ' x advances for every column, drawn or not, so skipped cells keep the grid
                    ' aligned. Row 0 with origin 184: Se 184–200, bands 201–236, 237–272, 273–308,
                    ' 309–344, 345–380, Fr 381–397, Pr 398–414, Av 415–430.
                    iXp1 = iXp2 + 1
                    iXp2 = iXp1 + iwd
                    ' Zero-valued cells are not stored: avoidance in rows 0 and 1, and severity
                    ' and the class bands in row 4.
                    If (bCellValue <> clsZero) Then
                        ' Row 1 with origin 30 spans y 44 to 58.
                        Dim iY1 As Integer = iYStart + (iCellHgt * iRowNum)
                        Dim iY2 As Integer = iY1 + iCellHgt

                        Dim rowNew As DataRow = tabCellInfo.NewRow()

                        rowNew("CI") = sCI
                        rowNew("x1") = iXp1
                        rowNew("y1") = iY1
                        rowNew("wd") = iwd
                        rowNew("hg") = iCellHgt
                        rowNew("x2") = iXp2
                        rowNew("y2") = iY2
                        rowNew("CellValue") = bCellValue
                        rowNew("Column") = sColname

                        tabCellInfo.Rows.Add(rowNew)

                    End If

                    iColNum += 1
                    ' After the ninth column, wrap to the next row and put x back at the origin.
                    If (iColNum = iNumCols) Then
                        iColNum = 0
                        iRowNum += 1
                        iXp2 = iXStart - 1
                    End If
                Next i

            Catch ex As Exception
                ' A partly built table is discarded, so callers see either the full grid or
                ' Nothing.
                tabCellInfo = Nothing
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return tabCellInfo
        End Function

#End Region

#Region "MEMBERS"

        ''' <summary>
        ''' "P00" is the empty people code; IsNull and SetNull depend on this exact value, and
        ''' ToFormattedString gives a title only to "P01" and "P99".
        ''' </summary>
        Private sPeople As String = "P00"
        ''' <summary>
        ''' Scores are kept as assigned; severity may be 1–4 or its ×16 form. iCLValue holds the
        ''' class last computed, set or parsed, and is not recalculated when a score changes.
        ''' </summary>
        Private iSeValue As Integer = 0
        Private iFrValue As Integer = 0
        Private iPrValue As Integer = 0
        Private iAvValue As Integer = 0
        Private iCLValue As Integer = 0
        ''' <summary>
        ''' Text after COMMENTCODE. SetNull leaves it alone, so it survives a reparse of text that
        ''' has no comment marker.
        ''' </summary>
        Private sComment As String = String.Empty

        ''' <summary>
        ''' Two-character PL and SIL codes. A first character of 1 or 9 selects the caption in PLDs,
        ''' SILDs and ToFormattedString, and the second character is shown as the level. "00" means
        ''' not set.
        ''' </summary>
        Private sPL As String = "00"
        Private sSIL As String = "00"

        ''' <summary>
        ''' Localized caption, read once per instance; ToImage prints it at the top right.
        ''' </summary>
        Private sName As String = Framework.App.BaseApp.GetString("ISO/TR 14121-2:2013 p. 6.5 Metodo ibrido")

#End Region

#Region "PROPERTIES"

        Public Property People As String
            Get
                Return sPeople
            End Get
            Set(value As String)
                sPeople = value
            End Set
        End Property

        Public Property SeValue() As Integer
            Get
                Return iSeValue
            End Get
            Set(ByVal value As Integer)
                iSeValue = value
            End Set
        End Property

        Public Property FrValue() As Integer
            Get
                Return iFrValue
            End Get
            Set(ByVal value As Integer)
                iFrValue = value
            End Set
        End Property

        Public Property PrValue() As Integer
            Get
                Return iPrValue
            End Get
            Set(ByVal value As Integer)
                iPrValue = value
            End Set
        End Property

        Public Property AvValue() As Integer
            Get
                Return iAvValue
            End Get
            Set(ByVal value As Integer)
                iAvValue = value
            End Set
        End Property

        Public Property CLValue() As Integer
            Get
                Return iCLValue
            End Get
            Set(ByVal value As Integer)
                iCLValue = value
            End Set
        End Property

        Public Property Comment As String
            Get
                Return sComment
            End Get
            Set(value As String)
                sComment = value
            End Set
        End Property

        Public Property PLValue As String
            Get
                ' Any stored value that is not exactly TOKENSIZE characters reads back as "00", so
                ' the record always gets a two-character field here.
                If (sPL.Length <> TOKENSIZE) Then
                    Return New String("0"c, TOKENSIZE)
                Else
                    Return sPL
                End If
            End Get
            Set(value As String)
                sPL = value
            End Set
        End Property

        Public Property SILValue As String
            Get
                ' Same two-character guard as PLValue.
                If (sSIL.Length <> TOKENSIZE) Then
                    Return New String("0"c, TOKENSIZE)
                Else
                    Return sSIL
                End If
            End Get
            Set(value As String)
                sSIL = value
            End Set
        End Property

#End Region

#Region "READ ONLY"

        Public ReadOnly Property SeDs As String
            Get
                ' The plain 1–4 severities and their ×16 forms map to the same label; any other
                ' value is shown as a formatted number.
                Select Case SeValue
                    Case 0
                        Return Framework.App.BaseApp.GetString("Non definito")
                    Case 1, 16
                        Return Framework.App.BaseApp.GetString("Reversibile, pronto soccorso")
                    Case 2, 32
                        Return Framework.App.BaseApp.GetString("Reversibile, attenzione medica")
                    Case 3, 48
                        Return Framework.App.BaseApp.GetString("Permanente, perdita di dita")
                    Case 4, 64
                        Return Framework.App.BaseApp.GetString("Morte, perdita di un occhio o di un braccio")
                    Case Else
                        Return Framework.App.BaseApp.GetStringFormat("Gravità: {0}", SeValue)
                End Select
            End Get
        End Property

        Public ReadOnly Property FrDs As String
            Get
                ' Labelled codes run from 2 to 6, the same values the frequency cells of the table
                ' hold; other values, including 1, fall back to a formatted number.
                Select Case FrValue
                    Case 0
                        Return Framework.App.BaseApp.GetString("Non definito")
                    Case 2
                        Return Framework.App.BaseApp.GetString("Fr > 1a")
                    Case 3
                        Return Framework.App.BaseApp.GetString("14gg < Fr <= 1a")
                    Case 4
                        Return Framework.App.BaseApp.GetString("24h < Fr <= 14gg")
                    Case 5
                        Return Framework.App.BaseApp.GetString("1h < Fr <= 24h")
                    Case 6
                        Return Framework.App.BaseApp.GetString("Fr <= 1h")
                    Case Else
                        Return Framework.App.BaseApp.GetStringFormat("Frequenza: {0}", FrValue)
                End Select
            End Get
        End Property

        Public ReadOnly Property PrDs As String
            Get
                Select Case PrValue
                    Case 0
                        Return Framework.App.BaseApp.GetString("Non definito")
                    Case 1
                        Return Framework.App.BaseApp.GetString("Trascurabile")
                    Case 2
                        Return Framework.App.BaseApp.GetString("Raramente")
                    Case 3
                        Return Framework.App.BaseApp.GetString("Possibile")
                    Case 4
                        Return Framework.App.BaseApp.GetString("Probabile")
                    Case 5
                        Return Framework.App.BaseApp.GetString("Molto alta")
                    Case Else
                        Return Framework.App.BaseApp.GetStringFormat("Probabilità: {0}", PrValue)
                End Select
            End Get
        End Property

        Public ReadOnly Property AvDs As String
            Get
                ' Only 1, 3 and 5 are labelled, the same avoidance values the table has cells for.
                Select Case AvValue
                    Case 0
                        Return Framework.App.BaseApp.GetString("Non definito")
                    Case 1
                        Return Framework.App.BaseApp.GetString("Probabile")
                    Case 3
                        Return Framework.App.BaseApp.GetString("Possibile")
                    Case 5
                        Return Framework.App.BaseApp.GetString("Impossibile")
                    Case Else
                        Return Framework.App.BaseApp.GetStringFormat("Evitabilità: {0}", AvValue)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Example: "1d" gives the 'richiesto' caption followed by ": d", and "9c" the plain
        ''' caption followed by ": c". Any other first character, including the default "00",
        ''' returns the code unchanged.
        ''' </summary>
        Public ReadOnly Property PLDs As String
            Get

                Dim sPL As String = Me.PLValue

                If (sPL.Length >= 2) Then

                    Dim sDigit As String = sPL.Substring(0, 1)
                    Dim sPLValue As String = sPL.Substring(1)

                    If (sDigit = "1") Then
                        sPL = String.Format(FORMATMASK, Framework.App.BaseApp.GetString("PL (Performance Level) richiesto"), sPLValue)
                    ElseIf (sDigit = "9") Then
                        sPL = String.Format(FORMATMASK, Framework.App.BaseApp.GetString("PL (Performance Level)"), sPLValue)
                    End If

                End If

                Return sPL
            End Get
        End Property

        ''' <summary>
        ''' Same scheme as PLDs applied to the SIL code, e.g. "12" gives the 'richiesto' caption
        ''' followed by ": 2".
        ''' </summary>
        Public ReadOnly Property SILDs As String
            Get
                Dim sSIL As String = Me.SILValue

                If (sSIL.Length >= 2) Then
                    Dim sDigit As String = sSIL.Substring(0, 1)
                    Dim sSILValue As String = sSIL.Substring(1)

                    If (sDigit = "1") Then
                        sSIL = String.Format(FORMATMASK, Framework.App.BaseApp.GetString("SIL (Safety Integrity Level) richiesto"), sSILValue)
                    ElseIf (sDigit = "9") Then
                        sSIL = String.Format(FORMATMASK, Framework.App.BaseApp.GetString("SIL (Safety Integrity Level)"), sSILValue)
                    End If
                Else
                    sSIL = Me.SILValue
                End If

                Return sSIL
            End Get
        End Property

        ''' <summary>
        ''' Suggested PL letter from severity and the current CLValue. It is empty when the class is
        ''' below the first band for that severity or the severity is not one of the listed codes.
        ''' Examples: Se 3 with class 9 → "c"; Se 4 with class 4 → "c"; Se 1 with class 10 → empty.
        ''' It only reads state and does not set PLValue.
        ''' </summary>
        Public ReadOnly Property PLDefault As String
            Get

                Dim sPL As String = String.Empty

                Dim iClass As Integer = Me.CLValue

                Select Case Me.SeValue
                    Case 1, 16 'Reversibile, pronto soccorso
                        If (iClass >= 11 And iClass <= 13) Then
                            sPL = "a"
                        ElseIf (iClass = 14) Then
                            sPL = "b"
                        ElseIf (iClass > 14) Then
                            sPL = "c"
                        End If
                    Case 2, 32 'Reversibile, attenzione medica
                        If (iClass >= 8 And iClass <= 10) Then
                            sPL = "a"
                        ElseIf (iClass = 11) Then
                            sPL = "b"
                        ElseIf (iClass >= 12 And iClass <= 13) Then
                            sPL = "c"
                        ElseIf (iClass >= 14) Then
                            sPL = "d"
                        End If
                    Case 3, 48 'Permanente, perdita di dita
                        If (iClass >= 5 And iClass <= 7) Then
                            sPL = "a"
                        ElseIf (iClass = 8) Then
                            sPL = "b"
                        ElseIf (iClass >= 9 And iClass <= 10) Then
                            sPL = "c"
                        ElseIf (iClass >= 11 And iClass <= 13) Then
                            sPL = "d"
                        ElseIf (iClass >= 14) Then
                            sPL = "e"
                        End If
                    Case 4, 64 'Morte, perdita di un occhio o di un braccio
                        If (iClass = 3) Then
                            sPL = "b"
                        ElseIf (iClass = 4) Then
                            sPL = "c"
                        ElseIf (iClass >= 5 And iClass <= 10) Then
                            sPL = "d"
                        ElseIf (iClass >= 11) Then
                            sPL = "e"
                        End If
                End Select

                Return sPL
            End Get
        End Property

        ''' <summary>
        ''' Suggested SIL digit for the same severity and class bands; it is empty where no SIL
        ''' applies. Examples: Se 2 with class 9 → empty; Se 3 with class 12 → "2"; Se 4 with class
        ''' 3 → "1".
        ''' </summary>
        Public ReadOnly Property SILDefault As String
            Get

                Dim sSIL As String = String.Empty

                Dim iClass As Integer = Me.CLValue

                Select Case Me.SeValue
                    Case 1, 16 'Reversibile, pronto soccorso
                        If (iClass >= 11 And iClass <= 13) Then
                            sSIL = String.Empty
                        ElseIf (iClass >= 14) Then
                            sSIL = "1"
                        End If
                    Case 2, 32 'Reversibile, attenzione medica
                        If (iClass >= 8 And iClass <= 10) Then
                            sSIL = String.Empty
                        ElseIf (iClass >= 11 And iClass <= 13) Then
                            sSIL = "1"
                        ElseIf (iClass >= 14) Then
                            sSIL = "2"
                        End If
                    Case 3, 48 'Permanente, perdita di dita
                        If (iClass >= 5 And iClass <= 7) Then
                            sSIL = String.Empty
                        ElseIf (iClass >= 8 And iClass <= 10) Then
                            sSIL = "1"
                        ElseIf (iClass >= 11 And iClass <= 13) Then
                            sSIL = "2"
                        ElseIf (iClass >= 14) Then
                            sSIL = "3"
                        End If
                    Case 4, 64 'Morte, perdita di un occhio o di un braccio
                        If (iClass >= 3 And iClass <= 4) Then
                            sSIL = "1"
                        ElseIf (iClass >= 5 And iClass <= 10) Then
                            sSIL = "2"
                        ElseIf (iClass >= 11) Then
                            sSIL = "3"
                        End If
                End Select

                Return sSIL
            End Get
        End Property

        ''' <summary>
        ''' Labels the result of ActionRequired for the current class and severity, using the same
        ''' texts that ToFormattedString uses.
        ''' </summary>
        Public ReadOnly Property ActionRequiredDS As String
            Get
                Select Case ActionRequired(Me.CLValue, Me.SeValue)
                    Case enISOActionRequired.OK
                        Return "OK"
                    Case enISOActionRequired.SafetySuggested
                        Return Framework.App.BaseApp.GetString("Suggerite misure di sicurezza")
                    Case enISOActionRequired.SafetyRequired
                        Return Framework.App.BaseApp.GetString("Richieste misure di sicurezza")
                    Case Else
                        Return Framework.App.BaseApp.GetString("N.D.")
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Default indexed property that returns the status icon for ActionRequired. Size16x16 gets
        ''' the small set; every other size gets the 24-pixel set.
        ''' </summary>
        Default Public ReadOnly Property ActionRequiredImage(ByVal iSize As Jallavik.Framework.UI.Icons.enIconSize) As System.Drawing.Image
            Get
                Dim eResult As enISOActionRequired = ActionRequired(Me.CLValue, Me.SeValue)
                If (iSize = Jallavik.Framework.UI.Icons.enIconSize.Size16x16) Then
                    Select Case eResult
                        Case enISOActionRequired.OK
                            Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoTERs16
                        Case enISOActionRequired.SafetySuggested
                            Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoBLOs16
                        Case enISOActionRequired.SafetyRequired
                            Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoDELs16
                        Case Else
                            Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoZZZs16
                    End Select
                Else
                    Select Case eResult
                        Case enISOActionRequired.OK
                            Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoTERs24
                        Case enISOActionRequired.SafetySuggested
                            Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoBLOs24
                        Case enISOActionRequired.SafetyRequired
                            Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoDELs24
                        Case Else
                            Return Global.Jallavik.Macchine.Core.Resources.Resources.StatoZZZs24
                    End Select
                End If
            End Get
        End Property

#End Region

#Region "FUNCTIONS"

        ''' <summary>
        ''' Decides the action from class and severity. A class below 3, including the 0 left by an
        ''' incomplete CalculateRisk, gives ND, and so does any severity outside 1–4 and
        ''' 16/32/48/64. The highest OK class falls as severity grows (10, 7, 4, then none).
        ''' Examples: Se 2 class 9 → SafetySuggested; Se 48 class 4 → OK; Se 4 class 5 →
        ''' SafetyRequired. An override also changes ActionRequiredDS, ActionRequiredImage and
        ''' ToFormattedString, since all three call this.
        ''' </summary>
        Public Overridable Function ActionRequired(ByVal iClassCL As Integer, ByVal iSeverity As Integer) As enISOActionRequired
            Dim eReturn As enISOActionRequired = enISOActionRequired.ND

            Select Case (iSeverity)
                Case 0 'Non definito, non è possibile calcolare il rischio
                    eReturn = enISOActionRequired.ND
                Case 1, 16 'Reversibile, pronto soccorso
                    If (iClassCL < 3) Then
                        eReturn = enISOActionRequired.ND
                    ElseIf (iClassCL >= 3 And iClassCL <= 10) Then
                        eReturn = enISOActionRequired.OK
                    ElseIf (iClassCL >= 11 And iClassCL <= 13) Then
                        eReturn = enISOActionRequired.SafetySuggested
                    Else
                        eReturn = enISOActionRequired.SafetyRequired
                    End If
                Case 2, 32 'Reversibile, attenzione medica
                    If (iClassCL < 3) Then
                        eReturn = enISOActionRequired.ND
                    ElseIf (iClassCL >= 3 And iClassCL <= 7) Then
                        eReturn = enISOActionRequired.OK
                    ElseIf (iClassCL >= 8 And iClassCL <= 10) Then
                        eReturn = enISOActionRequired.SafetySuggested
                    Else
                        eReturn = enISOActionRequired.SafetyRequired
                    End If
                Case 3, 48 'Permanente, perdita di dita
                    If (iClassCL < 3) Then
                        eReturn = enISOActionRequired.ND
                    ElseIf (iClassCL >= 3 And iClassCL <= 4) Then
                        eReturn = enISOActionRequired.OK
                    ElseIf (iClassCL >= 5 And iClassCL <= 7) Then
                        eReturn = enISOActionRequired.SafetySuggested
                    Else
                        eReturn = enISOActionRequired.SafetyRequired
                    End If
                Case 4, 64 'Morte, perdita di un occhio o di un braccio
                    If (iClassCL < 3) Then
                        eReturn = enISOActionRequired.ND
                    ElseIf (iClassCL >= 3 And iClassCL <= 4) Then
                        eReturn = enISOActionRequired.SafetySuggested
                    Else
                        eReturn = enISOActionRequired.SafetyRequired
                    End If
                Case Else
                    eReturn = enISOActionRequired.ND
            End Select

            Return eReturn
        End Function

        ''' <summary>
        ''' Class = frequency + probability + avoidance; severity only gates the sum. Any of the
        ''' four at 0 or below gives 0. Frequency 6 counts as 5, so the listed codes give a class
        ''' between 4 and 15. Example: Se 3, Fr 6, Pr 4, Av 3 → 5 + 4 + 3 = 12. The result
        ''' overwrites CLValue and is also returned.
        ''' </summary>
        Public Function CalculateRisk() As Integer
            Dim iClass As Integer = 0

            If (Me.SeValue > 0) Then
                If (Me.FrValue > 0) Then

                    If (Me.FrValue = 6) Then
                        iClass += 5 'last item must be 5
                    Else
                        iClass += Me.FrValue
                    End If

                    If (Me.PrValue > 0) Then

                        iClass += Me.PrValue

                        If (Me.AvValue > 0) Then
                            iClass += Me.AvValue
                        Else
                            iClass = 0
                        End If

                    Else
                        iClass = 0
                    End If

                Else
                    iClass = 0
                End If
            Else
                iClass = 0
            End If

            Me.CLValue = iClass

            Return Me.CLValue
        End Function

        ''' <summary>
        ''' Maps a CALVIVAN estimate of version 0 or 1 onto this scale and recomputes the class. Any
        ''' other version returns False and leaves every value as it was. People, PL, SIL and
        ''' Comment are never touched. Example: G 2, F 2, P 2, E 2 become Se 3, Fr 5, Pr 3, Av 5,
        ''' class 13.
        ''' </summary>
        Public Function ConvertFromCALVIVAN(cStima As clCALVIVANStimaParser) As Boolean

            Dim bOK As Boolean = False

            Try

                ' A Nothing estimate throws here; the exception is logged and the function returns
                ' False with no field changed.
                Select Case cStima.Version
                    Case 1, 0

                        ' CALVIVAN values not listed here map to 0, which makes CalculateRisk return
                        ' class 0.
                        Select Case cStima.GValue
                            Case 1
                                Me.SeValue = 1 'Reversibile, pronto soccorso
                            Case 2
                                Me.SeValue = 3 'Permanente, perdita di dita
                            Case 4
                                Me.SeValue = 4 'Morte, perdita di un occhio o di un braccio
                            Case Else
                                Me.SeValue = 0
                        End Select

                        Select Case cStima.FValue
                            Case 1
                                Me.FrValue = 3 '14gg < Fr <= 1 anno
                            Case 2
                                Me.FrValue = 5 '1h < Fr <= 24h
                            Case Else
                                Me.FrValue = 0
                        End Select

                        Select Case cStima.PValue
                            Case 1
                                Me.PrValue = 1 'Trascurabile
                            Case 2
                                Me.PrValue = 3 'Possibile
                            Case 4
                                Me.PrValue = 4 'Probabile
                            Case Else
                                Me.PrValue = 0
                        End Select

                        Select Case cStima.EValue
                            Case 1
                                Me.AvValue = 1  'Probabile
                            Case 2
                                Me.AvValue = 5  'Impossibile
                            Case Else
                                Me.AvValue = 0
                        End Select

                        Me.CalculateRisk()

                        bOK = True

                End Select

            Catch ex As Exception
                bOK = False
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return bOK
        End Function

        ''' <summary>
        ''' Returns the "SRShortTable" resource image with each nonzero score and the class printed
        ''' in their cells, drawing on the object that GetResource returned without copying it. A
        ''' null estimate gets the image back unmarked. A missing or non-Image resource, or any
        ''' exception while drawing, gives Nothing.
        ''' </summary>
        Public Function DrawTable() As Image
            Dim imgInput As Image = Nothing

            Dim objResources As Object = Framework.App.BaseApp.GetResource("SRShortTable")
            If (objResources IsNot Nothing AndAlso TypeOf objResources Is Image) Then
                imgInput = DirectCast(objResources, Image)
            End If

            Try

                If (Not Me.IsNull AndAlso imgInput IsNot Nothing) Then

                    ' Maps each drawable item to its Column key in InternalCells. The class maps
                    ' to "Cl", but the class branch below searches by code only, so that key is
                    ' never looked up.
                    Dim dictItemSource As New Dictionary(Of enISOSingleItem, String)
                    dictItemSource.Add(enISOSingleItem.Severity, "Se")
                    dictItemSource.Add(enISOSingleItem.Frequency, "Fr")
                    dictItemSource.Add(enISOSingleItem.Probability, "Pr")
                    dictItemSource.Add(enISOSingleItem.Avoidance, "Av")
                    dictItemSource.Add(enISOSingleItem.ClassCL, "Cl")

                    Using g As Graphics = System.Drawing.Graphics.FromImage(imgInput)

                    Dim tabVal As DataTable = InternalCells

                    Using sf As New StringFormat()

                        Using fFont As System.Drawing.Font = New System.Drawing.Font("Tahoma", 11, FontStyle.Bold)

                            sf.Alignment = StringAlignment.Center
                            sf.LineAlignment = StringAlignment.Center

                            ' GetValues also returns People, PL and SIL. ValueForItem gives
                            ' Integer.MinValue for them, so the > 0 test skips them before the
                            ' dictionary lookup, which has no entry for them.
                            For Each enI As enISOSingleItem In [Enum].GetValues(GetType(enISOSingleItem))

                                Dim iValue As Integer = Me.ValueForItem(enI)

                                If (iValue > 0) Then

                                    Dim rowCurr As DataRow = Nothing

                                    Dim sColumn As String = dictItemSource(enI)

                                    If (enI = enISOSingleItem.ClassCL) Then

                                        ' Finds the class column by code: class + severity × 16,
                                        ' then the smallest cell code not below it. Example: Se 3
                                        ' with class 9 gives 57, which matches cell 58 (bound 10).
                                        ' The filter does not name a column and relies on class
                                        ' codes exceeding every Fr, Pr and Av value. It holds only
                                        ' while the class is at most 15: Se 1 with class 16 would
                                        ' land on the first Se 2 cell (36). A shifted severity
                                        ' such as 48 is first brought back to its plain value.
                                        Dim iSeRow As Integer = If(Me.SeValue > 4, Me.SeValue \ 16, Me.SeValue)
                                        Dim sSelect As String = String.Format(" CellValue >= {0}", iValue + (iSeRow * 16))

                                        Dim rowResults() As DataRow = tabVal.Select(sSelect, " CellValue ASC ")

                                        If (rowResults.Length > 0) Then
                                            rowCurr = rowResults(0)
                                        Else
                                            ' No cell code reached the bound, so the last band of
                                            ' that severity's row is used: 15 + severity × 16. For
                                            ' example, Se 4 with class 16 gives 80, which is above
                                            ' 79, so cell 79 is used.
                                            rowCurr = tabVal.Rows.Find(New Object() {"CI", 15 + (iSeRow * 16)})
                                        End If

                                    Else
                                        ' Scores are matched by exact code, so a severity of 48 or
                                        ' an avoidance of 2 finds no cell and is not drawn.
                                        rowCurr = tabVal.Rows.Find(New Object() {sColumn, iValue})
                                        ' The lookup has already used 6 and picked the top
                                        ' frequency cell; only the printed digit becomes 5.
                                        If (iValue = 6) Then iValue = 5 '6 = VALORE DI ERRORE - SCALA 1..5
                                    End If

                                    If (rowCurr IsNot Nothing) Then

                                        ' Text is centred in the cell's rectangle; for Se 3 with
                                        ' the default origin, that is the severity cell of row 1
                                        ' at x 184, y 44, size 16 × 14.
                                        Dim rect As New RectangleF(CInt(rowCurr("x1")), CInt(rowCurr("y1")), CInt(rowCurr("wd")), CInt(rowCurr("hg")))
                                        g.DrawString(iValue.ToString, fFont, Brushes.Black, rect, sf)

                                    End If

                                End If

                            Next

                            fFont.Dispose()

                        End Using

                        sf.Dispose()

                    End Using

                    End Using

                End If

            Catch ex As Exception
                imgInput = Nothing
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return imgInput
        End Function

        ''' <summary>
        ''' Plain-text summary: the empty format adds no markup breaks, only Environment.NewLine.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return ToFormattedString(String.Empty)
        End Function

#End Region

#Region "CONSTRUCTOR"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(sSourceNEW As String)
            Me.New()
            ' Empty or Nothing input leaves the initial field values, which is the same state
            ' SetNull produces.
            If (sSourceNEW IsNot Nothing AndAlso Not String.IsNullOrEmpty(sSourceNEW)) Then Me.Source = sSourceNEW
        End Sub

#End Region

#Region "INTERFACE"

        ''' <summary>
        ''' The protected setter lets a derived class change the caption that ToImage prints.
        ''' </summary>
        Public Property Name As String
            Get
                Return sName
            End Get
            Protected Set(value As String)
                sName = value
            End Set
        End Property

        ''' <summary>
        ''' Localized heading for Severity through ClassCL; People, PL, SIL and any other number
        ''' give an empty string.
        ''' </summary>
        Public ReadOnly Property TitleForItem(iItem As Integer) As String
            Get
                Dim sField As String = String.Empty
                Select Case iItem
                    Case enISOSingleItem.Severity
                        sField = Framework.App.BaseApp.GetString("Gravità")
                    Case enISOSingleItem.Frequency
                        sField = Framework.App.BaseApp.GetString("Frequenza")
                    Case enISOSingleItem.Probability
                        sField = Framework.App.BaseApp.GetString("Probabilità")
                    Case enISOSingleItem.Avoidance
                        sField = Framework.App.BaseApp.GetString("Evitabilità")
                    Case enISOSingleItem.ClassCL
                        sField = Framework.App.BaseApp.GetString("Classe Cl")
                    Case Else
                        sField = String.Empty
                End Select

                Return sField
            End Get
        End Property

        ''' <summary>
        ''' Maps item numbers to the score properties. Reading People, PL, SIL or any other number
        ''' returns Integer.MinValue, which DrawTable treats as nothing to draw. Writing them does
        ''' nothing, so SetNull's loop over all items clears only the five numbers and sets the rest
        ''' itself.
        ''' </summary>
        Public Property ValueForItem(iItem As Integer) As Integer Implements IStimaParser.ValueForItem
            Get
                Dim iValue As Integer = 0

                Select Case iItem
                    Case enISOSingleItem.Severity
                        iValue = Me.SeValue
                    Case enISOSingleItem.Frequency
                        iValue = Me.FrValue
                    Case enISOSingleItem.Probability
                        iValue = Me.PrValue
                    Case enISOSingleItem.Avoidance
                        iValue = Me.AvValue
                    Case enISOSingleItem.ClassCL
                        iValue = Me.CLValue
                    Case Else
                        iValue = Integer.MinValue
                End Select

                Return iValue

            End Get
            Set(value As Integer)
                Select Case iItem
                    Case enISOSingleItem.Severity
                        Me.SeValue = value
                    Case enISOSingleItem.Frequency
                        Me.FrValue = value
                    Case enISOSingleItem.Probability
                        Me.PrValue = value
                    Case enISOSingleItem.Avoidance
                        Me.AvValue = value
                    Case enISOSingleItem.ClassCL
                        Me.CLValue = value
                End Select
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Writes the record: header, people code, the five numbers zero-padded to two digits, PL,
        ''' SIL, the comment marker and the comment. Example: "SRv3;P01;03;05;03;05;13;1d;12;//x". A
        ''' severity in ×16 form is written as it is, e.g. "48".
        ''' </summary>
        Public Property Source As String Implements IStimaParser.Source
            Get
                Dim sbBuilder As New StringBuilder(HEADERCODE)
                sbBuilder.Append(SEPARATOR)
                sbBuilder.Append(Me.People)

                For enI As enISOSingleItem = enISOSingleItem.Severity To enISOSingleItem.ClassCL
                    sbBuilder.Append(SEPARATOR)
                    ' Format "00" turns 3 into "03"; values must stay within two digits for the
                    ' fixed-width reads in the setter.
                    sbBuilder.Append(Me.ValueForItem(enI).ToString(New String("0"c, TOKENSIZE)))
                Next

                sbBuilder.Append(SEPARATOR)
                sbBuilder.Append(Me.PLValue)
                sbBuilder.Append(SEPARATOR)
                sbBuilder.Append(Me.SILValue)

                sbBuilder.Append(COMMENTCODE)
                sbBuilder.Append(Me.Comment)

                Return sbBuilder.ToString
            End Get
            Set(value As String)

                ' A Nothing value throws at Trim, before SetNull, so the estimate stays unchanged
                ' and the error is only logged. Any later exception leaves the fields read so far
                ' in place.
                Try

                    Dim sInput As String = value.Trim

                    ' Clearing first means that fields missing from the text end up as 0 or "00"
                    ' instead of keeping earlier values.
                    Me.SetNull()

                    If (Not String.IsNullOrEmpty(sInput) AndAlso sInput.Contains(HEADERCODE)) Then

                        ' Trace with the record above: the header at position 1 gives a start of
                        ' 5, and ";//" at 30 gives an end of 33. SourceS is then Mid(5, 28) =
                        ' ";P01;03;05;03;05;13;1d;12;//", and Comment is "x".
                        Dim iStartSource As Integer = InStr(1, sInput, HEADERCODE) + HEADERCODE.Length
                        Dim iEndSource As Integer = InStr(1, sInput, COMMENTCODE) + COMMENTCODE.Length

                        Dim SourceS As String = sInput
                        ' InStr returns 0 when the marker is absent, which makes iEndSource
                        ' exactly COMMENTCODE.Length. This test therefore separates found from not
                        ' found; when the marker is missing, everything after the header is parsed
                        ' and Comment is kept.
                        If (iEndSource > COMMENTCODE.Length) Then
                            SourceS = Mid(sInput, iStartSource, Math.Abs(iEndSource - iStartSource))
                            Me.Comment = Mid(sInput, iEndSource) 'la lunghezza del COMMENTCODE è inclusa qui
                        Else
                            SourceS = Mid(sInput, iStartSource)
                        End If

                        Dim iNum As Integer = 1
                        For Each enI As enISOSingleItem In [Enum].GetValues(GetType(enISOSingleItem))

                            Dim sCopyItem As String = String.Empty

                            ' Each field starts right after the next ";". In the trace, the ";" at
                            ' 1 gives "P01" at 2–4, the ";" at 5 gives "03", and so on. People
                            ' takes three characters and every other field two.
                            iNum = InStr(iNum, SourceS, ";") 'prossimo separatore
                            If (iNum >= 1) Then
                                iNum += 1
                                If (enI = enISOSingleItem.People) Then
                                    sCopyItem = Trim(Mid(SourceS, iNum, 3))
                                Else
                                    sCopyItem = Trim(Mid(SourceS, iNum, 2))
                                End If

                            End If

                            ' Reaching the comment marker early means the record has fewer fields;
                            ' the remaining ones keep the values set by SetNull.
                            If (sCopyItem = "//") Then Exit For

                            Dim vValoreItem As String = CStr(0)
                            ' Non-numeric numbers read as 0; People and the PL/SIL codes use the
                            ' raw text instead.
                            If (Not IsNumeric(sCopyItem)) Then
                                vValoreItem = CStr(0)
                            Else
                                vValoreItem = CStr(CInt(sCopyItem))
                            End If

                            Select Case enI
                                Case enISOSingleItem.People
                                    Me.People = sCopyItem
                                Case enISOSingleItem.Severity
                                    Me.SeValue = CInt(vValoreItem)
                                Case enISOSingleItem.Frequency
                                    Me.FrValue = CInt(vValoreItem)
                                Case enISOSingleItem.Probability
                                    Me.PrValue = CInt(vValoreItem)
                                Case enISOSingleItem.Avoidance
                                    Me.AvValue = CInt(vValoreItem)
                                Case enISOSingleItem.ClassCL
                                    ' The class is taken as stored and is not recomputed from the
                                    ' scores.
                                    Me.CLValue = CInt(vValoreItem)
                                Case enISOSingleItem.PL
                                    ' Codes that are not exactly two characters are ignored,
                                    ' leaving "00".
                                    If (sCopyItem.Length = TOKENSIZE) Then Me.PLValue = sCopyItem
                                Case enISOSingleItem.SIL
                                    If (sCopyItem.Length = TOKENSIZE) Then Me.SILValue = sCopyItem
                            End Select

                        Next

                    End If


                Catch ex As Exception
                    Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                End Try


            End Set
        End Property

        Public ReadOnly Property IsNull As Boolean Implements IStimaParser.IsNull
            Get
                ' Empty estimate: the default people code and all five numbers at 0. PL, SIL and
                ' Comment are not checked, so a record holding only those counts as null, and
                ' ToImage returns Nothing for it.
                Return (Me.People = "P00" And Me.AvValue = 0 And Me.FrValue = 0 And Me.SeValue = 0 And Me.PrValue = 0 And Me.CLValue = 0)
            End Get
        End Property

        Public ReadOnly Property IsCompleted As Boolean Implements IStimaParser.IsCompleted
            Get
                ' All four scores and the class must be nonzero; People, PL and SIL are not
                ' required.
                Return (Me.AvValue <> 0 And Me.FrValue <> 0 And Me.SeValue <> 0 And Me.PrValue <> 0 And Me.CLValue <> 0)
            End Get
        End Property

        ''' <summary>
        ''' Resets the people code, scores, class, PL and SIL; Comment is left as it is.
        ''' </summary>
        Public Sub SetNull() Implements IStimaParser.SetNull
            Me.People = "P00"
            For Each enI As enISOSingleItem In [Enum].GetValues(GetType(enISOSingleItem))
                Me.ValueForItem(enI) = 0
            Next
            Me.PLValue = "00"
            Me.SILValue = "00"
        End Sub

        ''' <summary>
        ''' Builds a readable summary by reparsing the record produced by Source, not by reading the
        ''' properties directly. Layout: an optional people line, then "Se(03) | Fr(05) + Pr(03) +
        ''' Av(05) = Cl(13): &lt;action&gt;", then an empty line and the PL/SIL block if either code
        ''' starts with 1 or 9. sFormat picks the extra break markup (RTF, HTML, HTMLSIMPLE,
        ''' case-insensitive); any other value adds none. A Nothing format throws, is logged and
        ''' yields an empty string.
        ''' </summary>
        Public Function ToFormattedString(sFormat As String) As String Implements IStimaParser.ToFormattedString

            Dim sResult As String = String.Empty
            Try

                Dim sSource As String = Me.Source.ToString.Trim
                If (Not String.IsNullOrEmpty(sSource) AndAlso sSource.Contains(HEADERCODE)) Then

                    Dim sbBuilder As New StringBuilder(1024)
                    Dim sRet As String = String.Empty
                    Select Case sFormat.ToUpperInvariant
                        Case "RTF"
                            sRet = "\par"
                        Case "HTML"
                            sRet = "<br>"
                        Case "HTMLSIMPLE"
                            sRet = "<br />"
                    End Select

                    Dim sDetailString As String = sSource
                    Dim iStartSource As Integer = InStr(1, sSource, HEADERCODE) + HEADERCODE.Length
                    Dim iEndSource As Integer = InStr(1, sSource, COMMENTCODE) + COMMENTCODE.Length
                    ' iEndSource is never below COMMENTCODE.Length, so this branch always runs. It
                    ' also writes Comment back from the trimmed record, so trailing blanks in the
                    ' comment are dropped.
                    If (iEndSource >= 1) Then
                        sDetailString = Mid(sSource, iStartSource, Math.Abs(iEndSource - iStartSource))
                        Me.Comment = Mid(sSource, iEndSource) 'la lunghezza del COMMENTCODE è inclusa qui
                    Else
                        sDetailString = Mid(sSource, iStartSource)
                    End If

                    Dim iNum As Integer = 1

                    Dim sPeople As String = String.Empty
                    Dim sSurvey As String = String.Empty
                    Dim sSeValue As Integer = 0

                    For Each enI As enISOSingleItem In [Enum].GetValues(GetType(enISOSingleItem))

                        Dim sCopyItem As String = String.Empty

                        iNum = InStr(iNum, sDetailString, ";")
                        If (iNum >= 1) Then

                            iNum += 1

                            If (enI = enISOSingleItem.People) Then
                                sPeople = Trim(Mid(sDetailString, iNum, 3))
                                ' The people code is not printed inline; after the loop it selects
                                ' the title line.
                                Continue For
                            End If

                            Dim sRawItem As String = Mid(sDetailString, iNum, 2).Trim
                            sCopyItem = sRawItem
                            If (sCopyItem = "//") Then Exit For

                            ' "00" and non-numeric fields print as ND. An ND severity leaves
                            ' sSeValue at 0, so the class text resolves to ND as well.
                            If (Not IsNumeric(sCopyItem) OrElse sCopyItem = "00") Then sCopyItem = "ND"

                            Select Case enI
                                Case enISOSingleItem.Severity
                                    sbBuilder.AppendFormat("Se({0}) | ", sCopyItem)
                                    If (IsNumeric(sCopyItem)) Then
                                        sSeValue = CInt(sCopyItem)
                                    End If
                                    Exit Select
                                Case enISOSingleItem.Frequency

                                    ' Frequency 06 prints as 05, the value CalculateRisk counted.
                                    If (sCopyItem = "06") Then
                                        sCopyItem = "05"
                                    End If

                                    sbBuilder.AppendFormat("Fr({0}) + ", sCopyItem)
                                Case enISOSingleItem.Probability
                                    sbBuilder.AppendFormat("Pr({0}) + ", sCopyItem)
                                Case enISOSingleItem.Avoidance
                                    sbBuilder.AppendFormat("Av({0}) = ", sCopyItem)
                                Case enISOSingleItem.ClassCL

                                    Dim sActionDs As String = String.Empty
                                    Dim iClass As Integer = 0
                                    If (Not IsNumeric(sCopyItem)) Then
                                        sActionDs = Framework.App.BaseApp.GetString("Non definito") & "."
                                    Else
                                        iClass = CInt(sCopyItem)
                                        ' Severity is handled earlier in the loop, so sSeValue is
                                        ' already set here (0 when it was ND).
                                        Select Case ActionRequired(iClass, sSeValue)
                                            Case enISOActionRequired.OK
                                                sActionDs = "OK"
                                            Case enISOActionRequired.SafetySuggested
                                                sActionDs = Framework.App.BaseApp.GetString("Suggerite misure di sicurezza")
                                            Case enISOActionRequired.SafetyRequired
                                                sActionDs = Framework.App.BaseApp.GetString("Richieste misure di sicurezza")
                                            Case Else
                                                sActionDs = Framework.App.BaseApp.GetString("N.D.")
                                        End Select
                                    End If

                                    sbBuilder.AppendFormat("Cl({0}): {1}", sCopyItem, sActionDs)

                                Case enISOSingleItem.PL

                                    Dim sPL As String = String.Empty

                                    ' Uses the raw field, so "00" and any other code not starting
                                    ' with 1 or 9 adds nothing. "1d" gives the 'richiesta' heading
                                    ' and then " - PL (Performance Level) richiesto: d".
                                    If (Left$(sRawItem, 1) = "1") Then
                                        sPL = " - " & Framework.App.BaseApp.GetString("PL (Performance Level) richiesto") & ": " & Right$(sRawItem, 1)
                                        sSurvey = Framework.App.BaseApp.GetString("Prestazione richiesta della funzione di sicurezza per eliminare/ridurre il rischio") & sRet & System.Environment.NewLine & sPL
                                    ElseIf (Left$(sRawItem, 1) = "9") Then
                                        sPL = " - " & Framework.App.BaseApp.GetString("PL (Performance Level)") & ": " & Right$(sRawItem, 1)
                                        sSurvey = Framework.App.BaseApp.GetString("Prestazione calcolata della funzione di sicurezza dopo la riduzione del rischio") & sRet & System.Environment.NewLine & sPL
                                    End If

                                Case enISOSingleItem.SIL

                                    Dim sSIL As String = String.Empty

                                    If (Left$(sRawItem, 1) = "1") Then
                                        sSIL = " - " & Framework.App.BaseApp.GetString("SIL (Safety Integrity Level) richiesto") & ": " & Right$(sRawItem, 1)
                                        ' SIL joins the block under the heading PL already opened;
                                        ' otherwise SIL opens the block with its own heading. The
                                        ' heading comes from whichever code came first, even when
                                        ' PL starts with 1 and SIL with 9.
                                        If (sSurvey = String.Empty) Then
                                            sSurvey = Framework.App.BaseApp.GetString("Prestazione richiesta della funzione di sicurezza per eliminare/ridurre il rischio") & sRet & System.Environment.NewLine & sSIL
                                        Else
                                            sSurvey = sSurvey & sRet & System.Environment.NewLine & sSIL
                                        End If
                                    ElseIf (Left$(sRawItem, 1) = "9") Then
                                        sSIL = " - " & Framework.App.BaseApp.GetString("SIL (Safety Integrity Level)") & ": " & Right$(sRawItem, 1)
                                        If (sSurvey = String.Empty) Then
                                            sSurvey = Framework.App.BaseApp.GetString("Prestazione calcolata della funzione di sicurezza dopo la riduzione del rischio") & sRet & System.Environment.NewLine & sSIL
                                        Else
                                            sSurvey = sSurvey & sRet & System.Environment.NewLine & sSIL
                                        End If
                                    End If

                            End Select

                        Else

                            ' No separator is left, so the search restarts at 1; InStr rejects a
                            ' start position below 1.
                            iNum = 1

                        End If

                    Next

                    ' Title from the people code: P01 gives a single operator and P99 several;
                    ' anything else gives no title. It is inserted at the front and ends with the
                    ' markup break and a newline.
                    Dim sTitle As String = "({0}){1}{2}"

                    Select Case sPeople.ToUpperInvariant
                        Case "P01"
                            sTitle = String.Format(sTitle, Framework.App.BaseApp.GetString("Singolo operatore"), sRet, System.Environment.NewLine)
                        Case "P99"
                            sTitle = String.Format(sTitle, Framework.App.BaseApp.GetString("Più operatori"), sRet, System.Environment.NewLine)
                        Case Else
                            sTitle = String.Empty
                    End Select

                    If (Not String.IsNullOrEmpty(sTitle)) Then sbBuilder.Insert(0, sTitle)

                    If (Not String.IsNullOrEmpty(sSurvey)) Then
                        ' The two breaks leave an empty line between the summary and the PL/SIL
                        ' block; ToImage places the table image at that empty line.
                        sbBuilder.AppendFormat("{0}{1}{2}{3}{4}", sRet, sRet, System.Environment.NewLine, System.Environment.NewLine, sSurvey)
                    End If

                    sResult = If(sbBuilder Is Nothing, String.Empty, sbBuilder.ToString)

                End If

            Catch ex As Exception
                sResult = String.Empty
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return sResult
        End Function

        ''' <summary>
        ''' Renders the estimate into a new bitmap of szSize. The ToString lines run down from y 0,
        ''' the DrawTable image goes at the first empty line (or below the text when there is none),
        ''' and Name is right-aligned on the top line if it fits. Returns Nothing for a null
        ''' estimate or on any exception.
        ''' </summary>
        Public Function ToImage(szSize As Size, colBackGround As Color) As Image Implements IStimaParser.ToImage

            Dim iResult As Image = Nothing

            Try

                If (Not Me.IsNull) Then

                    iResult = New Bitmap(szSize.Width, szSize.Height)

                    Dim iTable As Image = DrawTable()

                    Using g As Graphics = Graphics.FromImage(iResult)
                    g.Clear(colBackGround)

                    Dim sCompleteText As String = Me.ToString()
                    Dim szTableYTranslate As Integer = 0
                    Dim szHeaderHgt As Integer = 0
                    Dim szHeaderWidth As Integer = 0

                    If (Not String.IsNullOrEmpty(sCompleteText)) Then
                        Using fFont As System.Drawing.Font = New System.Drawing.Font("Tahoma", 8)

                            Using sf As New StringFormat()
                                sf.Alignment = StringAlignment.Near
                                sf.LineAlignment = StringAlignment.Near
                                sf.Trimming = StringTrimming.EllipsisWord
                                sf.FormatFlags = StringFormatFlags.LineLimit

                                Using sBrush As Brush = New SolidBrush(Color.Black)
                                    Using readerToPrint As New IO.StringReader(sCompleteText)

                                        Dim line As String = Nothing

                                        Do

                                            line = readerToPrint.ReadLine

                                            If (line IsNot Nothing) Then

                                                If (Not String.IsNullOrEmpty(line)) Then

                                                    ' Lines wider than the bitmap are measured again,
                                                    ' wrapped to its width, so the advance below covers
                                                    ' every wrapped line.
                                                    Dim iChars As System.Drawing.SizeF = g.MeasureString(line, fFont)
                                                    If (iChars.Width > szSize.Width) Then
                                                        iChars = g.MeasureString(line, fFont, CInt(szSize.Width), sf)
                                                    End If

                                                    Dim rectResult As New RectangleF(0, szHeaderHgt, iChars.Width, iChars.Height)

                                                    ' Width of the first printed line, used later to
                                                    ' decide whether Name fits beside it.
                                                    If (szHeaderWidth = 0) Then szHeaderWidth = CInt(iChars.Width)

                                                    ' Lines that would start below the bottom edge are
                                                    ' not drawn but are still read, so the table
                                                    ' position can still be set.
                                                    If (szHeaderHgt < szSize.Height) Then

                                                        g.DrawString(line, fFont, sBrush, rectResult, sf)

                                                        ' Rounds the measured height to whole pixels with
                                                        ' halves away from zero, e.g. 12.5 → 13.
                                                        szHeaderHgt += CInt(Math.Round(Math.Round(iChars.Height, MidpointRounding.AwayFromZero)))

                                                    End If

                                                Else

                                                    ' An empty line marks the table's place: the table
                                                    ' starts at the current height, and the following
                                                    ' text moves down by the table's height.
                                                    If (iTable IsNot Nothing) Then
                                                        szTableYTranslate = szHeaderHgt
                                                        szHeaderHgt += iTable.Height
                                                    End If

                                                End If

                                            End If

                                        Loop Until line Is Nothing
                                    End Using

                                    If (Not String.IsNullOrEmpty(Me.Name)) Then
                                        Dim iNameChars As System.Drawing.SizeF = g.MeasureString(Me.Name, fFont)

                                        ' Name is drawn only if it fits in the width left after
                                        ' the first line plus a 16-pixel gap. Example: a 300-pixel
                                        ' bitmap with a 200-pixel first line leaves 84, so Name
                                        ' must be narrower than 84.
                                        If ((szSize.Width - (szHeaderWidth + 16)) > iNameChars.Width) Then
                                            Dim rectName As New RectangleF(0, 0, szSize.Width, iNameChars.Height)

                                            ' Changing the alignment here affects only Name,
                                            ' because every text line has already been drawn.
                                            sf.Alignment = StringAlignment.Far

                                            g.DrawString(Me.Name, fFont, sBrush, rectName, sf)
                                        End If
                                    End If

                                    sBrush.Dispose()
                                End Using

                                sf.Dispose()
                            End Using

                            fFont.Dispose()

                        End Using

                    End If

                    ' 0 means there was no empty line (or it came before any printed text), so the
                    ' table goes below all text.
                    If (szTableYTranslate = 0) Then
                        szTableYTranslate = szHeaderHgt
                    End If

                    If (iTable IsNot Nothing) Then
                        ' The table is skipped if it would start below the bitmap; if it starts
                        ' inside, the part past the edge is clipped.
                        If (szTableYTranslate < szSize.Height) Then
                            g.DrawImage(iTable, 0, szTableYTranslate, iTable.Width, iTable.Height)
                        End If
                    End If

                    End Using

                End If

            Catch ex As Exception
                iResult = Nothing
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return iResult
        End Function

    End Class
End Namespace
