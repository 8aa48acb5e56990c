' RunFix loads the CALVIVAN row with ID 284 and changes it only if its code is 150110. Otherwise
' it logs that the waste was not found and still returns True. The CP_H14_S text is treated as an
' ampersand-separated list and gets 3509 appended when absent. The column is assigned only when
' the new text differs, so an already-patched row stays Unchanged and is not written. Exceptions
' are logged as critical and make the result False.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core

''' <summary>
''' Patch 39 adds UN 3509 to the H14 list of waste code 150110, expected at CALVIVAN row ID 284.
''' </summary>
<AutoFix(39, "Versione 2015.1 - ADR 2015: nuova associazione rifiuto 150110 con materia 3509", False, "ADRFUL")>
Public Class patchDB_039_201501
  Inherits absPatchSQL

  Overrides ReadOnly Property CI As String
    Get
      Return "Versione 2015.1 - ADR 2015: nuova associazione rifiuto 150110 con materia 3509"
    End Get
  End Property

  Overrides ReadOnly Property DS As String
    Get
      Return CI & Environment.NewLine & _
        "ID:  39; AN: 1866" & Environment.NewLine & _
        "ADR 2015: nuova associazione rifiuto 150110 con materia 3509"
    End Get
  End Property

  Overrides ReadOnly Property ID As Integer
    Get
      Return 39
    End Get
  End Property

  Overrides ReadOnly Property Prodotto As String
    Get
      Return "ADRFUL"
    End Get
  End Property

  Overrides Function RunFix() As Boolean
    Dim bReturn As Boolean = True

    Try
      Me.ItemCurrent = 0
      Me.ItemCount = 1

      Dim dsPatch As New Datasets.adrfuDataSet
      Dim rowCALVIVAN As Datasets.adrfuDataSet.CALVIVANRow

      Using ta As New Datasets.adrfuDataSetTableAdapters.CALVIVANTableAdapter
        ta.FillByID(dsPatch.CALVIVAN, 284)
      End Using

      rowCALVIVAN = dsPatch.CALVIVAN.FindByID(284)
      ' A missing row or a different code skips the change but leaves bReturn True, so the patch
      ' does not fail on a database without this row.
      If (Not rowCALVIVAN Is Nothing) AndAlso (rowCALVIVAN.CALVIVAN = "150110") Then
        ' A null column is treated as empty; otherwise the stored text is trimmed before the
        ' checks.
        Dim sValue As String = _
          If(rowCALVIVAN.IsCP_H14_SNull, String.Empty, rowCALVIVAN.CP_H14_S.Trim)

        If String.IsNullOrEmpty(sValue) Then
          sValue = "3509"

        Else
          ' This is a substring test, so 3509 anywhere in the text, even inside a longer number,
          ' counts as present. Example: '3077&' becomes '3077&3509', and '3077' also becomes
          ' '3077&3509'.
          If Not sValue.Contains("3509") Then
            If sValue.EndsWith("&") Then
              sValue &= "3509"
            Else
              sValue &= "&3509"
            End If
          End If

        End If

        ' A null column is always assigned. Otherwise comparing before assigning keeps the row
        ' Unchanged when the text is the same, and the save step below relies on that state.
        If rowCALVIVAN.IsCP_H14_SNull Then
          rowCALVIVAN.CP_H14_S = sValue
        Else
          If rowCALVIVAN.CP_H14_S <> sValue Then
            rowCALVIVAN.CP_H14_S = sValue
          End If

        End If

        ' Salvataggio delle modifiche
        Using ta1 As New Datasets.adrfuDataSetTableAdapters.CALVIVANTableAdapter
          ' When 3509 was already present, zero rows are written and the step still succeeds,
          ' since the desired state is already in place.
          bReturn = (rowCALVIVAN.RowState = System.Data.DataRowState.Unchanged) OrElse (ta1.Update(rowCALVIVAN) > 0)
        End Using

        If bReturn Then
          BaseApp.Current.GlobalLogger.AppendLine("Autofix",
                                                  Log.enGlobalLoggerSeverity.Info,
                                                  "Associata materia ONU 3509 con rifiuto CALVIVAN 150110 (in H14)")
        Else
          BaseApp.Current.GlobalLogger.AppendLine("Autofix",
                                                  Log.enGlobalLoggerSeverity.Info,
                                                  "Il rifiuto 150110 non è stato modificato")

        End If

      Else
        BaseApp.Current.GlobalLogger.AppendLine("Autofix",
                                                Log.enGlobalLoggerSeverity.Info,
                                                "CALVIVAN con codice 150110 non trovato!")

      End If

    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix",
                                          Log.enGlobalLoggerSeverity.Critical,
                                          ex)
      bReturn = False
    End Try

    Return bReturn
  End Function

  ''' <summary>
  ''' Index 1 yields 8, index 2 yields 1 and any other index yields 0.
  ''' </summary>
  Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1 : Return 8
        Case 2 : Return 1
        Case Else : Return 0
      End Select
    End Get
  End Property

End Class
