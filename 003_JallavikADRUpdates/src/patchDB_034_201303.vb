' Reads a bundled XML file of CALVIVAN rows and, for each one, loads the database row with the
' same ID through the typed table adapter. When the trimmed CALVIVAN names agree, it copies
' ClassEN, SubClass and Waste across and saves that single row. Progress is reported through
' ItemCount and ItemCurrent. RunFix returns True only when every XML row was saved, and each
' failure is logged rather than thrown.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets

''' <summary>
''' Patch 34 fills the English class, subclass and waste columns of existing CALVIVAN rows from a
''' bundled XML file; it never adds rows.
''' </summary>
<AutoFix(34, "Versione 2013.3 - Valorizzazione colonne 'Class', 'SubClass', 'Waste' della tabella CALVIVAN", False, "ADRFUL")>
Public Class patchDB_034_201303
    Inherits absPatchSQL

    ''' <summary>
    ''' Bare file name; RunFix replaces it with the full path under the application's Update folder
    ''' before reading, and that full path is what the load-error log reports.
    ''' </summary>
    Private sNomeFile As String = "CALVIVAN-EN-rev01.xml"

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2013.3 - Valorizzazione colonne 'Class', 'SubClass', 'Waste' della tabella CALVIVAN"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return String.Concat(CI, Environment.NewLine, _
                "ID:  34; AN: 1451", Environment.NewLine, _
                "Localizzazione in lingua inglese", Environment.NewLine, _
                "Valorizzazione colonne 'Class', 'SubClass', 'Waste' della tabella CALVIVAN")
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            ' Matches the first argument of the AutoFix attribute on the class.
            Return 34
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            ' Matches the product code passed as last argument of the AutoFix attribute.
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim ds As New DataSet()
            Dim iSalvati As Integer = 0

            'Costruisco il nome del file
            sNomeFile = String.Concat(My.Application.Info.DirectoryPath, "\Update\", sNomeFile)
            ' ReadXml infers the tables from the file itself, so a missing or malformed file
            ' raises an exception that the Catch turns into a False result.
            ds.ReadXml(sNomeFile)
            ' The XML must hold a table named CALVIVAN with at least one row; otherwise only an
            ' error is logged.
            If ds.Tables.Contains("CALVIVAN") AndAlso ds.Tables("CALVIVAN").Rows.Count > 0 Then
                Dim dt As DataTable = ds.Tables("CALVIVAN")
                ' The XML row count is both the progress total and the number of successful saves
                ' needed for True.
                Me.ItemCount = dt.Rows.Count
                Dim dsadrfu As New adrfuDataSet
                Using adp As New adrfuDataSetTableAdapters.CALVIVANTableAdapter
                    For Each dr As DataRow In dt.Rows
                        ' CType fails on an ID that is not an integer, and through the Catch that
                        ' stops the loop and ends the run with False.
                        Dim iID As Integer = CType(dr("ID"), Integer)
                        Dim sCALVIVAN As String = dr("CALVIVAN").ToString()
                        ' FillByID returns how many rows it loaded; zero means the ID is not in
                        ' the database, which is logged as not found.
                        If adp.FillByID(dsadrfu.CALVIVAN, iID) > 0 Then
                            'Ho trovato la riga: vado cmq a fare il controllo che sia il CALVIVAN corretto
                            Dim crdati As adrfuDataSet.CALVIVANRow = dsadrfu.CALVIVAN.FindByID(iID)
                            ' An ID that exists but carries a different trimmed name is left
                            ' untouched and logged, so a row is written only when both ID and name
                            ' match.
                            If crdati IsNot Nothing AndAlso _
                                  crdati.CALVIVAN.Trim() = sCALVIVAN.Trim() Then
                                'E' la riga corretta: aggiorno
                                crdati.ClassEN = dr("ClassEN").ToString()
                                crdati.SubClass = dr("SubClass").ToString()
                                crdati.Waste = dr("Waste").ToString()
                                ' Update returns the number of rows affected; zero or less counts
                                ' as a failed save and does not advance iSalvati.
                                If adp.Update(crdati) <= 0 Then
                                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Impossibile salvare la modifica per il CALVIVAN '{0}' (ID: {1})", sCALVIVAN, iID.ToString())
                                Else
                                    iSalvati += 1
                                End If
                            Else
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Impossibile trovare il CALVIVAN '{0}' (ID: {1})", sCALVIVAN, iID.ToString())
                            End If
                        Else
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Impossibile trovare il CALVIVAN '{0}' (ID: {1})", sCALVIVAN, iID.ToString())
                        End If
                        ' Advanced for every XML row whatever the outcome, so a full pass ends
                        ' with ItemCurrent equal to ItemCount.
                        Me.ItemCurrent += 1
                    Next
                End Using
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Impossibile caricare il file {0}", sNomeFile)
            End If

            'Controllo se ho fatto tutte le modifiche
            bReturn = (Me.ItemCount > 0 AndAlso iSalvati = Me.ItemCount)

            ' The result set just above needs at least one row and every row saved: with 40 XML
            ' rows and 39 saves it is False.
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} CALVIVAN su {1} totali previsti", iSalvati, Me.ItemCount)

        Catch ex As Exception
            ' Any exception is logged with its details at Critical severity and the patch reports
            ' failure.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            bReturn = False
        End Try

        Return bReturn
    End Function

    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    ' Index 1 gives 7, index 2 gives 3 and any other index gives 0.
                    Return 7
                Case 2
                    Return 3
                Case Else
                    Return 0
            End Select
        End Get
    End Property

End Class
