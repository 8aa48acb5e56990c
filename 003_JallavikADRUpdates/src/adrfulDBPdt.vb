' Declares database patches 17 to 21 for the ADRFUL product, each deriving from absPatchSQL and
' tagged with an AutoFix attribute that repeats its ID, title and product code. Each patch exposes
' the same overrides: Version returns one part of a three-part version by index, CI gives the
' one-line title, DS builds a multi-line description from CI and ID, and RunFix does the work and
' returns success as a Boolean. Patch 17 inspects the ONU table schema and runs an SQL script only
' when columns are missing. Patches 20 and 21 load one row through typed table adapters, insert it
' if absent and save it back, reporting one item of progress. Patches 18 and 19 do no database
' work.
Imports System.Data.SqlClient
Imports System.Windows.Forms.Control
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Config
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater

''' <summary>
''' Versione 5.2.3 - Aggiunta colonne 8, 9a, 9b, 10, 11, 12, 13, 14, 16, 17, 18, 19, Description della Tabella A - ADR (struttura) (850)
''' </summary>
<AutoFix(17, "Versione 5.2.3 - Aggiunta colonne 8, 9a, 9b, 10, 11, 12, 13, 14, 16, 17, 18, 19, Description della Tabella A - ADR (struttura)", False, "ADRFUL")> _
Public Class patchDB_017_523
    Inherits absPatchSQL

#Region " Properties "

    ''' <summary>
    ''' Returns one part of version 5.2.3: index 1 gives the major part, index 2 the minor part, and
    ''' any other index, including 0 or 3, falls through to the third part.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1 : Return 5 ' Major
                Case 2 : Return 2 ' Minor
                Case Else
                    Return 3
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same text as the AutoFix attribute's title; DS uses it as its first line.
    ''' </summary>
    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 5.2.3 - Aggiunta colonne 8, 9a, 9b, 10, 11, 12, 13, 14, 16, 17, 18, 19, Description della Tabella A - ADR (struttura)"
        End Get
    End Property

    ''' <summary>
    ''' Builds the description: the CI title, a line "ID: 17; AN: 850" with the number read from the
    ''' ID property, then one line per added ONU column, with no newline after the last entry.
    ''' </summary>
    Public Overrides ReadOnly Property DS() As String
        Get
            Dim sb As New System.Text.StringBuilder
            sb.Append(Me.CI)
            sb.Append(Environment.NewLine)
            sb.Append("ID: ")
            sb.Append(Me.ID)
            sb.Append("; AN: 850")
            sb.Append(Environment.NewLine)
            sb.Append("Aggiunte le seguenti colonne nella tabella ONU:")
            sb.Append(Environment.NewLine)
            sb.Append("(8) IMBALLAGGIO (Istruzioni di imballaggio)")
            sb.Append(Environment.NewLine)
            sb.Append("(9a) IMBALLAGGIO (Disposizioni speciali di imballaggio)")
            sb.Append(Environment.NewLine)
            sb.Append("(9b) IMBALLAGGIO (Disposizioni imballaggio in comune)")
            sb.Append(Environment.NewLine)
            sb.Append("(10) CISTERNE MOBILI E CONTENITORI PER TRASPORTO ALLA RINFUSA (Istruzioni di trasporto)")
            sb.Append(Environment.NewLine)
            sb.Append("(11) CISTERNE MOBILI E CONTENITORI PER TRASPORTO ALLA RINFUSA (Disposizioni speciali)")
            sb.Append(Environment.NewLine)
            sb.Append("(12) CISTERNE ADR (Codice cisterna per cisterna ADR)")
            sb.Append(Environment.NewLine)
            sb.Append("(13) CISTERNE ADR (Disposizioni speciali per cisterna ADR)")
            sb.Append(Environment.NewLine)
            sb.Append("(14) Veicoli per il trasporto in cisterna")
            sb.Append(Environment.NewLine)
            sb.Append("(16) DISPOSIZIONI SPECIALI DI TRASPORTO (In colli)")
            sb.Append(Environment.NewLine)
            sb.Append("(17) DISPOSIZIONI SPECIALI DI TRASPORTO (Alla rinfusa)")
            sb.Append(Environment.NewLine)
            sb.Append("(18) DISPOSIZIONI SPECIALI DI TRASPORTO (Carico, scarico, movimentazione)")
            sb.Append(Environment.NewLine)
            sb.Append("(19) DISPOSIZIONI SPECIALI DO TRASPORTO (Esercizio)")
            sb.Append(Environment.NewLine)
            sb.Append("(2) Name and description ")
            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' Same number as the AutoFix attribute's first argument; DS reads it from here rather than
    ''' from the attribute.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 17
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Brings the ONU table to the new structure only when needed: it reads the column schema, runs
    ''' UPD000017.SQL if there are fewer than 41 columns, and otherwise logs that the schema is
    ''' current and reports success. In the first case the result is whatever RunScript returns.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim bRes As Boolean = False
        Try

            'Verifichiamo se la tabelle ONU ha altri campi oltre ai 32 originali...
            Dim ds As DataSet = New DataSet
            ' Stays 0 if the adapter yields no table, which sends execution down the script
            ' branch.
            Dim iColumnZero As Integer = 0

            'Determiniamo il numero di colonne
            Using da As SqlDataAdapter = New SqlDataAdapter(" SELECT * FROM dbo.ONU ", Me.ConnectionString)
                ' FillSchema with SchemaType.Source reads only the column metadata of the SELECT,
                ' so no ONU rows are transferred just to count columns.
                da.FillSchema(ds, SchemaType.Source)
            End Using

            'Estraiamo il numero di colonne
            If ds.Tables.Count > 0 Then iColumnZero = ds.Tables(0).Columns.Count

            'Se la tabella possiede meno di 41 campi, eseguiamo lo script UPD
            If iColumnZero < 41 Then
                ' Example: a table with 32 columns gives 32 < 41 and the script runs; one with 41
                ' or more takes the Else branch, so rerunning the patch does not reapply the
                ' script.
                bRes = Me.RunScript("UPD000017.SQL")
            Else
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", Core.Log.enGlobalLoggerSeverity.Info, "Lo schema della tabella 'ONU' risulta essere aggiornato")
                bRes = True
            End If

        Catch ex As Exception
            ' The exception is logged as Critical and bRes keeps its initial False, so the caller
            ' sees the patch as failed.
            BaseApp.Current.GlobalLogger.Append("Autofix", Core.Log.enGlobalLoggerSeverity.Critical, ex)
        End Try
        Return bRes
    End Function

#End Region

End Class

''' <summary>
''' Versione 2011.1 - Campo "Capo dell'Impresa" nella finestra Dettagli Azienda (852)
''' </summary>
<AutoFix(18, "Versione 2011.1 - Campo 'Capo dell'Impresa' nella finestra Dettagli Azienda", False, "ADRFUL")> _
Public Class patchDB_018_201101
    Inherits absPatchSQL

#Region " Properties "

    ''' <summary>
    ''' Version 6.1.0: index 1 gives 6, index 2 gives 1, any other index gives 0.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1 : Return 6 ' Major
                Case 2 : Return 1 ' Minor
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 2011.1 - Campo 'Capo dell'Impresa' nella finestra Dettagli Azienda"
        End Get
    End Property

    ''' <summary>
    ''' Description lines: the CI title, "ID: 18; AN: 852", then a note about the company-details
    ''' text field.
    ''' </summary>
    Public Overrides ReadOnly Property DS() As String
        Get
            Dim sb As New System.Text.StringBuilder
            sb.Append(Me.CI)
            sb.Append(Environment.NewLine)
            sb.Append("ID: ")
            sb.Append(Me.ID)
            sb.Append("; AN: 852")
            sb.Append(Environment.NewLine)
            sb.Append("Nella finestra Dettagli Azienda aggiugere il campo 'Capo dell'Impresa', campo testo.")
            Return sb.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 18
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Performs no database work and always returns True, so the patch counts as applied as soon as
    ''' it runs.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Return True
    End Function

#End Region

End Class

''' <summary>
''' Versione 2011.1 - Cambiate le colonne "ID" in "GUID" (uniqueidentifier) (946)
''' </summary>
<AutoFix(19, "Versione 2011.1 - Cambiate le colonne 'ID' in 'GUID' (uniqueidentifier)", False, "ADRFUL")> _
Public Class patchDB_019_201101
    Inherits absPatchSQL

#Region " Properties "

    ''' <summary>
    ''' Same 6.1.0 version as patch 18; the two are told apart by ID, 18 versus 19.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1 : Return 6 ' Major
                Case 2 : Return 1 ' Minor
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 2011.1 - Cambiate le colonne 'ID' in 'GUID' (uniqueidentifier)"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Dim sb As New System.Text.StringBuilder
            sb.Append(Me.CI)
            sb.Append(Environment.NewLine)
            sb.Append("ID: ")
            sb.Append(Me.ID)
            sb.Append("; AN: 946")
            sb.Append(Environment.NewLine)
            sb.Append("Cambiate le colonne 'ID' in 'GUID' (uniqueidentifier)")
            Return sb.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 19
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' As in patch 18, nothing is executed; returning True marks the patch as done.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Return True
    End Function

#End Region

End Class

''' <summary>
''' Versione 2011.3 - Nuova etichetta ADR LQ (Limited Quantities) (964)
''' </summary>
<AutoFix(20, "Versione 2011.3 - Nuova etichetta ADR LQ (Limited Quantities)", False, "ADRFUL")> _
Public Class patchDB_020_201103
    Inherits absPatchSQL

#Region " Properties "


    ''' <summary>
    ''' Version 6.3.0: index 1 gives 6, index 2 gives 3, any other index gives 0.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1 : Return 6 ' Major
                Case 2 : Return 3 ' Minor
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 2011.3 - Nuova etichetta ADR LQ (Limited Quantities)"
        End Get
    End Property

    ''' <summary>
    ''' Description lines: the CI title, "ID:  20; AN: 964" with two spaces after the colon, then
    ''' the label name.
    ''' </summary>
    Public Overrides ReadOnly Property DS() As String
        Get
            Dim sb As New System.Text.StringBuilder
            sb.Append(Me.CI)
            sb.Append(Environment.NewLine)
            sb.Append("ID:  ")
            sb.Append(Me.ID)
            sb.Append("; AN: 964")
            sb.Append(Environment.NewLine)
            sb.Append("Nuova etichetta ADR LQ (Limited Quantities)")
            Return sb.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 20
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Ensures that the label row with ID 210 exists, writes its bitmap and preview images from the
    ''' resources, and saves it. Success needs both that priUPDEtichetta found an "LQ" row and that
    ''' the adapter reported exactly one updated row.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim bRes As Boolean = True
        Try
            Dim dsADR As ADR.Datasets.adrfuDataSet = New ADR.Datasets.adrfuDataSet
            Using ta As ADR.Datasets.adrfuDataSetTableAdapters.EtichettaTableAdapter = New ADR.Datasets.adrfuDataSetTableAdapters.EtichettaTableAdapter
                ' Loads at most the single row with key 210, so the table holds only that row when
                ' priUPDEtichetta scans it by CI.
                ta.FillByID(dsADR.Etichetta, 210)
            End Using
            ' A single item of progress, counted once the images have been stored in the row.
            Me.ItemCount = 1
            Me.ItemCurrent = 0

            Dim drEtichetta As ADR.Datasets.adrfuDataSet.EtichettaRow = dsADR.Etichetta.FindByID(210)
            ' On a database without the label, the row is created with only ID, CI, DS and file
            ' name. The image columns are filled just below, so the whole row goes out as one
            ' insert.
            If drEtichetta Is Nothing Then
                ' Inseriamo un'etichetta con i valori basilari
                drEtichetta = dsADR.Etichetta.NewEtichettaRow
                drEtichetta.ID = 210
                drEtichetta.CI = "LQ"
                drEtichetta.DS = "LQ - Limited Quantities"
                drEtichetta.Nome = "limited.bmp"
                dsADR.Etichetta.AddEtichettaRow(drEtichetta)
            End If
            ' The lookup inside is by CI, not by ID: if row 210 already exists with a CI other
            ' than "LQ", no row matches and bRes becomes False, yet the Update below still runs.
            If Me.priUPDEtichetta(dsADR.Etichetta, "LQ", My.Resources.patchDB020_limited, My.Resources.patchDB020_PRW_limited) Then
                Me.ItemCurrent += 1
            Else
                bRes = False
            End If

            Using ta As ADR.Datasets.adrfuDataSetTableAdapters.EtichettaTableAdapter = New ADR.Datasets.adrfuDataSetTableAdapters.EtichettaTableAdapter
                ' True only when the adapter reports exactly one affected row, the inserted or
                ' modified label, and the LQ images were stored.
                bRes = (ta.Update(dsADR.Etichetta) = 1) AndAlso bRes
            End Using

        Catch ex As Exception
            ' Any exception, including one raised by either adapter, is logged as Critical and
            ' turns the result into False.
            BaseApp.Current.GlobalLogger.Append("Autofix", Core.Log.enGlobalLoggerSeverity.Critical, ex)
            bRes = False
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Stores img as BMP bytes in Immagine and prw as PNG bytes in ImmaginePRW on the first row
    ''' whose CI equals sCI, converting through the framework's clBLOBMan. Returns True only when
    ''' such a row was found; no match, a Nothing argument or a conversion error gives False.
    ''' </summary>
    Private Function priUPDEtichetta(ByVal table As Datasets.adrfuDataSet.EtichettaDataTable, _
                                      ByVal sCI As String, _
                                      ByVal img As System.Drawing.Image, _
                                      ByVal prw As System.Drawing.Image) As Boolean
        Dim bRes As Boolean = False
        Try
            ' These checks throw inside the Try, so a missing argument is caught just below,
            ' logged as Critical and returned as False instead of reaching the caller.
            If table Is Nothing Then Throw New NullReferenceException("Il parametro 'table' non puo' essere null")
            If img Is Nothing Then Throw New NullReferenceException("Il parametro 'img' non puo' essere null")
            If prw Is Nothing Then Throw New NullReferenceException("Il parametro 'prw' non puo' essere null")

            Dim BLOBMan As Framework.Core.clBLOBMan = New Framework.Core.clBLOBMan
            ' Exit For stops at the first match, so if several rows share the same CI only the
            ' first in table order receives the images.
            For Each drEtichetta As Datasets.adrfuDataSet.EtichettaRow In table
                If drEtichetta.CI = sCI Then
                    drEtichetta.Immagine = BLOBMan.ConvertToByte(img, System.Drawing.Imaging.ImageFormat.Bmp)
                    drEtichetta.ImmaginePRW = BLOBMan.ConvertToByte(prw, System.Drawing.Imaging.ImageFormat.Png)
                    bRes = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            bRes = False
            BaseApp.Current.GlobalLogger.Append("Autofix", Core.Log.enGlobalLoggerSeverity.Critical, ex)
        End Try

        Return bRes
    End Function

#End Region

End Class

''' <summary>
''' Versione 2011.3 - Nuovo logo predefinito per i report di etichetta (962)
''' </summary>
<AutoFix(21, "Versione 2011.3 - Nuovo logo predefinito per i report di etichetta", False, "ADRFUL")> _
Public Class patchDB_021_201103
    Inherits absPatchSQL

#Region " Properties "

    ''' <summary>
    ''' Version 6.3.0, the same as patch 20.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1 : Return 6 ' Major
                Case 2 : Return 3 ' Minor
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Versione 2011.3 - Nuovo logo predefinito per i report di etichetta"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Dim sb As New System.Text.StringBuilder
            sb.Append(Me.CI)
            sb.Append(Environment.NewLine)
            sb.Append("ID:  ")
            sb.Append(Me.ID)
            sb.Append("; AN: 962")
            sb.Append(Environment.NewLine)
            sb.Append("Nuovo logo predefinito per i report di etichetta")
            Return sb.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 21
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "ADRFUL"
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Fixed key for the default logo row. Because every run uses the same GUID, RunFix finds a
    ''' logo inserted earlier instead of adding a duplicate.
    ''' </summary>
    Private Const DEFAULTGUID As String = "00000000-0000-0000-0000-000000000009"

    ''' <summary>
    ''' Inserts the default report logo into fraBLOB when no row with DEFAULTGUID exists, and leaves
    ''' an existing row untouched. Progress is one item, marked complete once the row is present in
    ''' the dataset either way.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim bRes As Boolean = True
        Try
            Dim gDefault As System.Guid = System.Guid.Parse(DEFAULTGUID)
            Dim dsADR As ADR.Datasets.adrfuDataSet = New ADR.Datasets.adrfuDataSet
            Using ta As ADR.Datasets.adrfuDataSetTableAdapters.fraBLOBTableAdapter = New ADR.Datasets.adrfuDataSetTableAdapters.fraBLOBTableAdapter
                ' Fills at most the one row keyed by gDefault, so FindByGUID below tells directly
                ' whether the logo is already stored.
                ta.FillByGUID(dsADR.fraBLOB, gDefault)
            End Using
            Me.ItemCount = 1
            Me.ItemCurrent = 0

            ' Inseriamo il nuovo logo...
            Dim BLOBMan As Framework.Core.clBLOBMan = New Framework.Core.clBLOBMan
            Dim drLogo As ADR.Datasets.adrfuDataSet.fraBLOBRow = dsADR.fraBLOB.FindByGUID(gDefault)
            If drLogo Is Nothing Then
                drLogo = dsADR.fraBLOB.NewfraBLOBRow
                drLogo.GUID = gDefault
                ' Tipo is left null. Apart from the key, the only values set are the CI code, the
                ' description, the 256 by 256 size and the PNG bytes of the resource banner.
                drLogo.SetTipoNull()
                drLogo.CI = "20110300"
                drLogo.DS = "Logo predefinito di Jallavik ADR 2011.3"
                drLogo.imageWD = 256
                drLogo.imageHG = 256
                drLogo.Oggetto = BLOBMan.ConvertToByte(My.Resources.patchDB021_BannerADR, System.Drawing.Imaging.ImageFormat.Png)
                dsADR.fraBLOB.AddfraBLOBRow(drLogo)
            End If
            Me.ItemCurrent = 1

            Using ta As ADR.Datasets.adrfuDataSetTableAdapters.fraBLOBTableAdapter = New ADR.Datasets.adrfuDataSetTableAdapters.fraBLOBTableAdapter
                ' Only a newly inserted row is pending here. When the logo already existed
                ' there is nothing to save, so Update is expected to return 0.
                Dim iPending As Integer = If(dsADR.fraBLOB.GetChanges() Is Nothing, 0, 1)
                ' iPending has to be computed before this call, because a successful Update
                ' accepts the changes and GetChanges would then return Nothing. Example: a new
                ' logo gives iPending 1 and Update returns 1, so bRes is True; an existing logo
                ' gives 0 and 0.
                bRes = (ta.Update(dsADR.fraBLOB) = iPending)
            End Using

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", Core.Log.enGlobalLoggerSeverity.Critical, ex)
            bRes = False
        End Try
        Return bRes
    End Function

#End Region

End Class
