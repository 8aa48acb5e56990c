' Checks an exemption document's rows against ADR rules and recomputes its header totals.
' CheckCompatibility first screens the ONU row by its Divieto, transport category and packing
' instruction. Only when those pass and documents exist does it hand over to
' CheckCompatibilityLabels, which cross-checks every label pair against the adrCompatibilita table
' loaded into the row's own dataset. Both report through DocEsenzioneCheckResult, where code 0
' (the shared Empty instance) means no finding. UpdateHeader walks the same document list, treats
' the row whose Selezionato is null as the header, sums the selected rows' quantities and writes
' totals, limit, category and Divieto back into that header.
Imports Jallavik.ADR.Datasets
Imports System.Collections.Generic
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App

Namespace Extensions
  ''' <summary>
  ''' Carries a check outcome: a numeric code, whether the user must be asked to confirm, and a
  ''' detail text. Only code in the same assembly can build or change one.
  ''' </summary>
  Public Class DocEsenzioneCheckResult
    Private Shared cEmpty As DocEsenzioneCheckResult

    ''' <summary>
    ''' Created on first read and then shared, so every "no finding" result is the same instance,
    ''' with code 0, UserConfirm False and an empty details string.
    ''' </summary>
    Public Shared ReadOnly Property Empty As DocEsenzioneCheckResult
      Get
        If DocEsenzioneCheckResult.cEmpty Is Nothing Then
          DocEsenzioneCheckResult.cEmpty = New DocEsenzioneCheckResult()
        End If
        Return DocEsenzioneCheckResult.cEmpty
      End Get
    End Property

    Private iErrorCode As Integer
    Public Property ErrorCode As Integer
      Get
        Return Me.iErrorCode
      End Get
      Friend Set(value As Integer)
        Me.iErrorCode = value
      End Set
    End Property

    Private boUserConfirm As Boolean
    Public Property UserConfirm As Boolean
      Get
        Return Me.boUserConfirm
      End Get
      Friend Set(value As Boolean)
        Me.boUserConfirm = value
      End Set
    End Property

    Private sDetails As String
    Public Property Details As String
      Get
        Return Me.sDetails
      End Get
      Friend Set(value As String)
        Me.sDetails = value
      End Set
    End Property

    ''' <summary>
    ''' Builds the zero-code result that Empty holds.
    ''' </summary>
    Private Sub New()
      Me.New(0, False, String.Empty)
    End Sub

    Friend Sub New(ByVal iErrorCodeNEW As Integer)
      Me.New(iErrorCodeNEW, False, String.Empty)
    End Sub

    Friend Sub New(ByVal iErrorCodeNEW As Integer, ByVal sDetailsNEW As String)
      Me.New(iErrorCodeNEW, False, sDetailsNEW)
    End Sub

    Friend Sub New(ByVal iErrorCodeNEW As Integer, ByVal boUserConfirmNEW As Boolean)
      Me.New(iErrorCodeNEW, boUserConfirmNEW, String.Empty)
    End Sub

    ''' <summary>
    ''' Every other constructor chains here, defaulting UserConfirm to False and details to an empty
    ''' string.
    ''' </summary>
    Friend Sub New(ByVal iErrorCodeNEW As Integer, ByVal boUserConfirmNEW As Boolean, ByVal sDetailsNEW As String)
      Me.iErrorCode = iErrorCodeNEW
      Me.boUserConfirm = boUserConfirmNEW
      Me.sDetails = sDetailsNEW
    End Sub
  End Class

  Public Module DocEsenzioneExtensions
#Region "Metodi pubblici"
    ''' <summary>
    ''' Effettua il controllo di compatibilità tra il materiale 'ONU',
    ''' e la lista di documenti CALVIVAN/Etichette 'DOCCER'.
    ''' </summary>
    ''' <param name="lisSource">Lista Documenti.</param>
    ''' <param name="rowONU">Riga del materiale da verificare (ONU).</param>
    ''' <returns>
    ''' Un oggetto 'DocEsenzioneCheckResult' contenente l'eventuale
    ''' risultato del controllo, se l'operazione non dà risultato
    ''' allora il codice ritornato sarà 0, altrimenti rappresenterà
    ''' le eventuali eccezioni riscontrate.
    ''' </returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension>
    Public Function CheckCompatibility(ByVal lisSource As ICollection(Of DocEsenzione), ByVal rowONU As adrdataDataSet.ONURow) As DocEsenzioneCheckResult
      Dim chkRes As DocEsenzioneCheckResult = DocEsenzioneCheckResult.Empty

      Dim strONU As String = rowONU.ONU
      ' A null Divieto is read as 255, so it falls into its own case and yields 13255 instead of
      ' reading the null column.
      Dim lngDiv As Long = If(rowONU.IsDivietoNull, 255, rowONU.Divieto)

      ' Divieto 0 and 2 map to 13001 and 13002, and 255 maps to 13255. Any other value goes on to
      ' the category and packing checks, so for example Divieto 1 with CT 2 and no P200 reaches
      ' the label check.
      Select Case lngDiv
        Case 0
          chkRes = New DocEsenzioneCheckResult(13001, BaseApp.GetString("Vedi tabella A."))
        Case 2
          chkRes = New DocEsenzioneCheckResult(13002, BaseApp.GetString("Vedi tabella A."))
        Case 255
          chkRes = New DocEsenzioneCheckResult(13255, BaseApp.GetString("Vedi tabella A."))
        Case Else
          Dim lngCT1 As Long
          lngCT1 = If(rowONU.IsCTNull, 0, rowONU.CT)

          ' Order matters here. A missing or zero CT gives 13257 before the packing instruction is
          ' looked at, and P200, which asks for user confirmation, wins over the label check.
          If (lngCT1 = 0) Then
            chkRes = New DocEsenzioneCheckResult(13257, BaseApp.GetString("Vedi categoria di trasporto."))
          ElseIf (Not rowONU.IsImballaggioIstruzioniNull AndAlso rowONU.ImballaggioIstruzioni.Contains("P200")) Then
            chkRes = New DocEsenzioneCheckResult(13200, True, BaseApp.GetString("Vedi 'Istruzione di imballaggio P200' per dettagli."))
          ElseIf (lisSource.Count > 0) Then
            chkRes = CheckCompatibilityLabels(lisSource, rowONU)
          End If
      End Select

      Return chkRes
    End Function

    ''' <summary>
    ''' Effettua il controllo di compatibilità tra il materiale 'ONU',
    ''' e la lista di etichette 'DOCCER'.
    ''' </summary>
    ''' <param name="lisSource">Lista Documenti.</param>
    ''' <param name="rowONU">Riga del materiale da verificare (ONU).</param>
    ''' <returns>
    ''' Un oggetto 'DocEsenzioneCheckResult' contenente l'eventuale
    ''' risultato del controllo, se l'operazione non dà risultato
    ''' allora il codice ritornato sarà 0, altrimenti rappresenterà
    ''' le eventuali eccezioni riscontrate.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function CheckCompatibilityLabels(ByVal lisSource As ICollection(Of DocEsenzione), ByVal rowONU As adrdataDataSet.ONURow) As DocEsenzioneCheckResult
      Dim chkRes As DocEsenzioneCheckResult = DocEsenzioneCheckResult.Empty
      ' The compatibility table lives in the same typed dataset as the ONU row, so the row must
      ' belong to an adrdataDataSet or the cast fails.
      Dim adsData As adrdataDataSet = CType(rowONU.Table.DataSet, adrdataDataSet)

      ' The table is filled once per dataset, and later calls reuse the filled table.
      If (adsData.adrCompatibilita.Rows.Count = 0) Then
        Using adpRead As New adrdataDataSetTableAdapters.adrCompatibilitaTableAdapter()
          adpRead.Fill(adsData.adrCompatibilita)
        End Using
      End If

      ' If the table is still empty after filling, there is no compatibility data, and this is
      ' reported as 14999.
      If Not (adsData.adrCompatibilita.Rows.Count > 0) Then
        chkRes = New DocEsenzioneCheckResult(14999)
        Return chkRes
      End If

      Dim dicONU As Dictionary(Of String, String) = Nothing
      For Each doc In lisSource
        ' Rows with a null Selezionato are skipped, because UpdateHeader treats such a row as the
        ' header. Both selected and unselected rows contribute labels.
        If Not (doc.Selezionato.HasValue) Then
          Continue For
        End If

        Dim strONU As String = If(doc.ONU Is Nothing, BaseApp.GetString("<sconosciuto>"), doc.ONU)
        Dim strOrdine As String = If(doc.Ordine Is Nothing, String.Empty, doc.Ordine.ToString())
        ' Without an Ordine only the ONU text is used; otherwise ONU and Ordine fill the "{0}
        ' (Riga {1})" pattern.
        Dim strONUAndOrdine As String = If(String.IsNullOrEmpty(strOrdine), strONU, BaseApp.GetStringFormat("{0} (Riga {1})", strONU, strOrdine))

        Dim lisLabels As List(Of String) = doc.Etichette
        If (lisLabels Is Nothing) OrElse (lisLabels.Count = 0) Then
          Continue For
        End If

        ' Groups documents by label. A label shared by several documents keeps one key whose value
        ' lists them comma-separated. Document labels are used as they are, unlike the ONU labels
        ' below, which are trimmed and upper-cased.
        For Each strLabel In lisLabels
          If (dicONU Is Nothing) Then
            dicONU = New Dictionary(Of String, String) From {{strLabel, strONUAndOrdine}}
          ElseIf Not (dicONU.ContainsKey(strLabel)) Then
            dicONU.Add(strLabel, strONUAndOrdine)
          Else
            dicONU(strLabel) = dicONU(strLabel) & ", " & strONUAndOrdine
          End If
        Next
      Next

      ' With no labelled documents, or no labels on the ONU row, no pair is tested and Empty is
      ' returned.
      If Not (dicONU Is Nothing) AndAlso (dicONU.Count > 0) Then
        Dim lisLab As New List(Of String)(4)
        Dim iErrCode As Integer = 0
        Dim boErrUs As Boolean = False
        Dim sbDetails As System.Text.StringBuilder = Nothing

        If Not rowONU.IsEtichetta1Null AndAlso Not String.IsNullOrEmpty(rowONU.Etichetta1) Then
          lisLab.Add(rowONU.Etichetta1.Trim().ToUpperInvariant())
        End If
        If Not rowONU.IsEtichetta2Null AndAlso Not String.IsNullOrEmpty(rowONU.Etichetta2) Then
          lisLab.Add(rowONU.Etichetta2.Trim().ToUpperInvariant())
        End If
        If Not rowONU.IsEtichetta3Null AndAlso Not String.IsNullOrEmpty(rowONU.Etichetta3) Then
          lisLab.Add(rowONU.Etichetta3.Trim().ToUpperInvariant())
        End If
        If Not rowONU.IsEtichetta4Null AndAlso Not String.IsNullOrEmpty(rowONU.Etichetta4) Then
          lisLab.Add(rowONU.Etichetta4.Trim().ToUpperInvariant())
        End If

        For Each strONULabel As String In lisLab
          ' "AA" labels on either side are never looked up.
          If (strONULabel = "AA") Then
            Continue For
          End If

          For Each strDocLabel As String In dicONU.Keys
            If (strDocLabel = "AA") Then
              Continue For
            End If

            ' The lookup key joins the ONU label and the document label with a dash, and any "9A"
            ' becomes "9". For example, ONU label "3" with document label "9A" looks up "3-9".
            Dim strCI As String = String.Format("{0}-{1}", strONULabel, strDocLabel)
            If strCI.Contains("9A") Then
              strCI = strCI.Replace("9A", "9")
            End If

            ' Single quotes are doubled so the label text can't break the DataTable Select
            ' expression.
            Dim strFilter As String = String.Format(" CI = '{0}' ", strCI.Replace("'", "''"))
            Dim boOK As Boolean = False

            ' Divieto 0 means compatible. 255 is compatible but sets 14255 with UserConfirm, unless
            ' an incompatible pair has already set 14002, and adds a line. Other values leave boOK
            ' unchanged, so a pair with no accepting row counts as incompatible.
            For Each rowCOMP As adrdataDataSet.adrCompatibilitaRow In adsData.adrCompatibilita.Select(strFilter)
              Select Case rowCOMP.Divieto
                Case 0
                  boOK = True
                Case 255
                  ' Warning ma compatibile.
                  boOK = True
                  ' Once 14002 is set, later warnings only add detail lines and can't downgrade
                  ' the code or turn UserConfirm back on.
                  If Not (iErrCode = 14002) Then
                    iErrCode = 14255
                    boErrUs = True
                  End If
                  If (sbDetails Is Nothing) Then
                    sbDetails = New System.Text.StringBuilder(1024)
                  Else
                    sbDetails.AppendLine()
                  End If
                  sbDetails.AppendFormat(BaseApp.GetString("- Da verificare: {0} con {1} per ONU {2}."), strONULabel, strDocLabel, dicONU(strDocLabel))

                Case Else
                  ' Non compatibile in nessun caso.
                  Continue For
              End Select
            Next

            ' A pair is incompatible when no row matches or only rows with other Divieto values
            ' match. Then 14002 replaces any 14255 and clears UserConfirm, and Exit For stops
            ' testing this ONU label against further document labels, moving on to the next ONU
            ' label.
            If Not (boOK) Then
              iErrCode = 14002
              boErrUs = False
              If (sbDetails Is Nothing) Then
                sbDetails = New System.Text.StringBuilder(1024)
              Else
                sbDetails.AppendLine()
              End If
              sbDetails.AppendFormat(BaseApp.GetString("- INCOMPATIBILE: {0} con {1} per ONU {2}."), strONULabel, strDocLabel, dicONU(strDocLabel))
              Exit For
            End If

          Next
        Next

        ' Details gather one line per finding across all pairs. For example, a 255 pair followed
        ' by an incompatible pair yields code 14002, UserConfirm False and two lines.
        If Not (iErrCode = 0) Then
          If Not (sbDetails Is Nothing) Then
            chkRes = New DocEsenzioneCheckResult(iErrCode, boErrUs, sbDetails.ToString())
          Else
            chkRes = New DocEsenzioneCheckResult(iErrCode, boErrUs)
          End If
        End If
      End If

      Return chkRes
    End Function

    ''' <summary>
    ''' Aggiorna i campi di testata per gestire quantità e 
    ''' divieti di trasporto in funzione dei valori inseriti
    ''' nella griglia.
    ''' </summary>
    ''' <param name="lisSource"></param>
    ''' <remarks></remarks>
    Public Function UpdateHeader(ByVal lisSource As ICollection(Of DocEsenzione)) As Tuple(Of Integer, Byte)
      ' Always forces the update, so header fields and missing QTACalc values are written.
      Return UpdateHeader(lisSource, True)
    End Function

    ''' <summary>
    ''' Aggiorna i campi di testata per gestire quantità e 
    ''' divieti di trasporto in funzione dei valori inseriti
    ''' nella griglia, se le quantità non sono state già inserite.
    ''' </summary>
    ''' <param name="lisSource"></param>
    ''' <param name="boForceUpdate"></param>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension>
    Public Function UpdateHeader(ByVal lisSource As ICollection(Of DocEsenzione), ByVal boForceUpdate As Boolean) As Tuple(Of Integer, Byte)
      Dim rowHeader As DocEsenzione = Nothing
      Dim decQTATot,
        decQTALimit,
        decQTAMaxTot,
        decQTAMaxTotCalc As Decimal
      decQTATot = 0
      decQTALimit = 0
      decQTAMaxTot = 0
      decQTAMaxTotCalc = 0
      Dim iCurrentCT As Integer = 0
      Dim iCurrentCert As Integer = 0
      ' Divieto stays 255 when no selected row has a positive quantity, so an empty list returns
      ' (0, 255).
      Dim bDivieto As Byte = 255
      Dim tpRet As Tuple(Of Integer, Byte) = Nothing

      ' A row with a null Selezionato is the header (the last such row if there are several), and
      ' unselected rows are ignored.
      For Each rowDet In lisSource
        If (rowDet.Selezionato.HasValue) Then
          If (rowDet.Selezionato) Then
            Dim decQTA As Decimal = If(rowDet.QTA, Decimal.Zero)
            Dim iCT As Integer = If(rowDet.CT, 0)

            If (decQTA > 0) Then
              ' The calculated quantity is QTA times Coefficiente, or 0 without a coefficient. It
              ' is summed whether or not the row already had a QTACalc, but it is written only
              ' into a row whose QTACalc is still null, and only when forced.
              Dim decQTAtmp As Decimal = If(rowDet.Coefficiente Is Nothing, Decimal.Zero, (decQTA * rowDet.Coefficiente))
              decQTATot += decQTA
              If (rowDet.QTACalc Is Nothing) Then
                If (boForceUpdate) Then
                  rowDet.QTACalc = decQTAtmp
                End If
              End If
              decQTAMaxTotCalc += decQTAtmp
            End If
            ' The first selected row sets the category and limit from its CT and QTAMax; if its CT
            ' is null, the next row tries again. A later row with a different CT or QTAMax (null
            ' counts as 0) switches to mixed mode, with iCurrentCT at -1 and the limit at 1000.
            ' Because -1 matches neither branch, the mode stays mixed.
            If (iCurrentCT = 0) Then
              iCurrentCT = iCT
              If (rowDet.QTAMax IsNot Nothing) Then
                decQTALimit = rowDet.QTAMax
                decQTAMaxTot = decQTALimit
              End If
            ElseIf (iCurrentCT > 0) Then
              Dim dvQtaMax As Decimal = If(rowDet.QTAMax, Decimal.Zero)

              If (iCurrentCT <> iCT) Or (decQTAMaxTot <> dvQtaMax) Then
                iCurrentCT = -1
                decQTALimit = 1000
                decQTAMaxTot = decQTALimit
              End If
            End If
            ' The last selected row with a positive IDCER decides the header's IDCER.
            If (rowDet.IDCER IsNot Nothing) Then
              If (rowDet.IDCER > 0) Then
                iCurrentCert = rowDet.IDCER
              End If
            End If
          End If
        Else
          rowHeader = rowDet
        End If
      Next
      ' Mixed mode compares the coefficient-weighted total with 1000. Otherwise CT 0 gives 0, CT 4
      ' gives 1, and other categories compare the raw total with QTAMax. For example, two CT 2
      ' rows with QTAMax 333 and QTA 200 and 150 total 350 > 333, giving 0. Rows of CT 2 (100×3)
      ' and CT 3 (50×1) weigh 350 ≤ 1000, giving 1.
      If decQTATot > 0 Then
        If (iCurrentCT = -1) Then
          bDivieto = If(decQTAMaxTotCalc > decQTALimit, 0, 1)
        Else
          Select Case iCurrentCT
            Case 0
              bDivieto = 0
            Case 4
              bDivieto = 1
            Case Else
              bDivieto = If(decQTATot > decQTALimit, 0, 1)
          End Select
        End If
      End If
      ' With one positive category the raw total is returned, otherwise the weighted total.
      ' Convert.ToInt32 rounds half to even and throws OverflowException above Int32.MaxValue.
      If (iCurrentCT > 0) Then
        tpRet = New Tuple(Of Integer, Byte)(Convert.ToInt32(decQTATot), bDivieto)
      Else
        tpRet = New Tuple(Of Integer, Byte)(Convert.ToInt32(decQTAMaxTotCalc), bDivieto)
      End If
      ' The header's QTAMax receives the limit in use: the first row's QTAMax, 1000 when mixed, or
      ' 0 when none was given. CT is cleared unless a single category applies.
      If (boForceUpdate) AndAlso Not (rowHeader Is Nothing) Then
        rowHeader.IDCER = If(iCurrentCert > 0, iCurrentCert, 0)
        rowHeader.QTA = decQTATot
        rowHeader.QTAMax = decQTALimit
        rowHeader.QTACalc = decQTAMaxTotCalc
        rowHeader.Divieto = bDivieto
        If (iCurrentCT > 0) Then
          rowHeader.CT = iCurrentCT
        Else
          rowHeader.CT = Nothing
        End If
      End If

      If (tpRet Is Nothing) Then
        Return New Tuple(Of Integer, Byte)(0, 1)
      Else
        Return tpRet
      End If
    End Function
#End Region
  End Module
End Namespace
