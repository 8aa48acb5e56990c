' Widens the CAP postal-code column from 5 to 10 characters in Azienda, Societa and Utente, and
' the UteCAP column in docFTDC and docFTDF. RunFix repeats one block per table: it loads only the
' table's schema, decides whether the column needs widening, runs that table's script if so, then
' sets ItemCurrent to the table's position. A table counts toward nFixCorrects when its script
' succeeds or when no change was needed. The Finally block reports success only when all five
' counted.
Imports System.Data.SqlClient
Imports Jallavik.Framework
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Core.Log
''' <summary>
'''Aumento dimensioni CAP
''' </summary>
<AutoFix(34, "Versione 4.7.4 - Incremento numero di caratteri ammessi per il CAP degli indirizzi da 5 a 10", False, "CEMR02", "4.7.4", True)>
Public Class patchDB_034_474
    Inherits absPatchSQL

#Region " Dichiarazioni "

#End Region

#Region " Inizializzazioni "

#End Region

#Region " Finalizzazioni "

#End Region

#Region " Proprietà pubbliche "

    ''' <summary>
    ''' Title reused as the first line of DS.
    ''' </summary>
    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Incremento dimensioni CAP"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Environment.NewLine &
                "ID: 34; AN: 2288" & Environment.NewLine &
                "- Incremento numero di caratteri del CAP per indirizzi di aziende, societa e utenti"
        End Get
    End Property

    ''' <summary>
    ''' Same number as the first AutoFix argument, 34.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 34
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Public Overrides ReadOnly Property IsCompatible As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 4, index 2 gives 7, and any other index gives 4, which yields 4.7.4.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 7
                Case Else
                    Return 4
            End Select
        End Get
    End Property

#End Region

#Region " Proprietà protette "

#End Region

#Region " Proprietà private "

#End Region

#Region " Metodi pubblici "

    ''' <summary>
    ''' Returns True only when all five tables were either widened by their script or left alone. A
    ''' failed script or an exception leaves nFixCorrects below 5. The result is assigned in
    ''' Finally, replacing whatever RunScript last returned; for example, an exception after three
    ''' tables gives 3 = 5, which is False.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim bolReturn As Boolean = False
        ' Counter of tables handled, compared against the fixed total of 5 at the end.
        Dim nFixCorrects As Integer = 0

        Try
            Dim ds As New DataSet()

            Dim bolFixTable As Boolean = False

            ' Five steps, one per table, in the fixed order Azienda, Societa, Utente, docFTDC,
            ' docFTDF.
            Me.ItemCount = 5
            Me.ItemCurrent = 0

            '--- AZIENDA -------------------------------------------------
            Using dr As New SqlDataAdapter(" SELECT * FROM dbo.Azienda ", MyBase.ConnectionString)
                ' FillSchema with SchemaType.Source reads the column definitions, including
                ' MaxLength, without fetching any rows.
                dr.FillSchema(ds, SchemaType.Source)
            End Using
            ' If the schema produced no table, bolFixTable stays False and the table is counted as
            ' already correct.
            If ds.Tables.Count > 0 Then
                Dim dt As DataTable = ds.Tables(0)

                '--- Controlla che la tabella non abbia colonne ulteriori (che
                '--- significherebbe che e' stata aggiornata a mano).
                If dt.Columns.Count <= 15 Then
                    If dt.Columns.Contains("CAP") Then
                        ' MaxLength is the declared character length of the column. A CAP defined
                        ' with 5 characters gives 5 < 10, so the widening script runs; 10 or more
                        ' skips it.
                        If dt.Columns("CAP").MaxLength < 10 Then
                            bolFixTable = True
                        End If
                    End If
                End If
            End If

            ' The else branch is taken when CAP is already 10 or longer, but also when the table
            ' has more than 15 columns or no CAP column. All of these cases count as correct.
            If bolFixTable Then
                '--- Esecuzione aggiornamento della tabella.
                bolReturn = MyBase.RunScript("UPD000034a.SQL")

                ' A failed script is neither counted nor logged here, which keeps nFixCorrects
                ' below 5 at the end; the remaining tables are still processed.
                If bolReturn Then
                    nFixCorrects += 1
                    App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "Aumentata la dimensione della colonna 'CAP' nella tabella 'Azienda' da 5 a 10 caratteri.")
                End If
            Else
                App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "La colonna 'CAP' nella tabella 'Azienda' risulta gia' della dimensione corretta.")
                nFixCorrects += 1 ' Conteggiamo anche se la colonna ha già la dimensione corretta
            End If
            ' ItemCurrent is set to absolute positions 1 to 5 rather than incremented.
            Me.ItemCurrent = 1
            '------------------------------------------------------------

            '--- SOCIETA --------------------------------------------
            bolFixTable = False
            ' A new DataSet for each table keeps Tables(0) holding only the schema just loaded.
            ds = New DataSet
            Using daSocieta As New SqlDataAdapter(" SELECT * FROM dbo.Societa ", MyBase.ConnectionString)
                daSocieta.FillSchema(ds, SchemaType.Source)
            End Using
            If ds.Tables.Count > 0 Then
                Dim dt As DataTable = ds.Tables(0)

                '--- Controlla che la tabella non abbia colonne ulteriori (che
                '--- significherebbe che e' stata aggiornata a mano).
                If dt.Columns.Count <= 18 Then
                    If dt.Columns.Contains("CAP") Then
                        ' Same test as for Azienda, with 18 as the column-count limit.
                        If dt.Columns("CAP").MaxLength < 10 Then
                            bolFixTable = True
                        End If
                    End If
                End If
            End If

            If bolFixTable Then
                '--- Esecuzione aggiornamento della tabella.
                bolReturn = MyBase.RunScript("UPD000034s.SQL")
                If bolReturn Then
                    nFixCorrects += 1
                    App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "Aumentata la dimensione della colonna 'CAP' nella tabella 'Societa' da 5 a 10 caratteri.")
                End If
            Else
                App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "La colonna 'CAP' nella tabella 'Societa' risulta gia' della dimensione corretta.")
                nFixCorrects += 1 ' Conteggiamo anche se la colonna ha già la dimensione corretta
            End If
            Me.ItemCurrent = 2
            '----------------------------------------------------------

            '--- UTENTE ---------------------------------------------------------
            bolFixTable = False
            ds = New DataSet
            Using daUtente As New SqlDataAdapter(" SELECT * FROM dbo.Utente ", MyBase.ConnectionString)
                daUtente.FillSchema(ds, SchemaType.Source)
            End Using
            If ds.Tables.Count > 0 Then
                Dim dt As DataTable = ds.Tables(0)

                '--- Controlla che la tabella non abbia colonne ulteriori (che
                '--- significherebbe che e' stata aggiornata a mano).
                If dt.Columns.Count <= 22 Then
                    If dt.Columns.Contains("CAP") Then
                        ' Same test again, with Utente allowing up to 22 columns.
                        If dt.Columns("CAP").MaxLength < 10 Then
                            bolFixTable = True
                        End If
                    End If
                End If
            End If

            If bolFixTable Then
                '--- Esecuzione aggiornamento della tabella.
                bolReturn = MyBase.RunScript("UPD000034u.SQL")
                If bolReturn Then
                    nFixCorrects += 1
                    App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "Aumentata la dimensione della colonna 'CAP' nella tabella 'Utente' da 5 a 10 caratteri.")
                End If
            Else
                App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "La colonna 'CAP' nella tabella 'Utente' risulta gia' della dimensione corretta.")
                nFixCorrects += 1 ' Conteggiamo anche se la colonna ha già la dimensione corretta
            End If
            Me.ItemCurrent = 3
            '-----------------------------------------------------------------------------
            '-----------------------------------------------------------------------------
            '--- docFTDC -------------------------------------------------
            bolFixTable = False
            ds = New DataSet
            Using daUtente As New SqlDataAdapter(" SELECT * FROM dbo.docFTDC ", MyBase.ConnectionString)
                daUtente.FillSchema(ds, SchemaType.Source)
            End Using
            If ds.Tables.Count > 0 Then
                Dim dt As DataTable = ds.Tables(0)

                '--- Controlla che la tabella non abbia colonne ulteriori (che
                '--- significherebbe che e' stata aggiornata a mano).
                If dt.Columns.Count <= 32 Then
                    If dt.Columns.Contains("UteCAP") Then
                        ' docFTDC and docFTDF hold the postal code in UteCAP rather than CAP;
                        ' docFTDC allows up to 32 columns.
                        If dt.Columns("UteCAP").MaxLength < 10 Then
                            bolFixTable = True
                        End If
                    End If
                End If
            End If

            If bolFixTable Then
                '--- Esecuzione aggiornamento della tabella.
                bolReturn = MyBase.RunScript("UPD000034dc.SQL")
                If bolReturn Then
                    nFixCorrects += 1
                    App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "Aumentata la dimensione della colonna 'UteCAP' nella tabella 'docFTDC' da 5 a 10 caratteri.")
                End If
            Else
                App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "La colonna 'UteCAP' nella tabella 'docFTDC' risulta gia' della dimensione corretta.")
                nFixCorrects += 1 ' Conteggiamo anche se la colonna ha già la dimensione corretta
            End If
            Me.ItemCurrent = 4

            '--- docFTDF ----------------------------------------------------
            bolFixTable = False
            ds = New DataSet
            Using daDocFTDF As New SqlDataAdapter(" SELECT * FROM dbo.docFTDF ", MyBase.ConnectionString)
                daDocFTDF.FillSchema(ds, SchemaType.Source)
            End Using
            If ds.Tables.Count > 0 Then
                Dim dt As DataTable = ds.Tables(0)

                '--- Controlla che la tabella non abbia colonne ulteriori (che
                '--- significherebbe che e' stata aggiornata a mano).
                If dt.Columns.Count <= 20 Then
                    If dt.Columns.Contains("UteCAP") Then
                        ' docFTDF allows up to 20 columns.
                        If dt.Columns("UteCAP").MaxLength < 10 Then
                            bolFixTable = True
                        End If
                    End If
                End If
            End If

            If bolFixTable Then
                '--- Esecuzione aggiornamento della tabella.
                bolReturn = MyBase.RunScript("UPD000034df.SQL")
                If bolReturn Then
                    nFixCorrects += 1
                    App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "Aumentata la dimensione della colonna 'UteCAP' nella tabella 'docFTDF' da 5 a 10 caratteri.")
                End If
            Else
                App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.DBGDebug, "La colonna 'UteCAP' nella tabella 'docFTDF' risulta gia' della dimensione corretta.")
                nFixCorrects += 1 ' Conteggiamo anche se la colonna ha già la dimensione corretta
            End If

            ' Reached only without an exception; otherwise ItemCurrent stays at the last table
            ' completed.
            Me.ItemCurrent = 5
            '-------------------------------------------------------------------------

        Catch ex As Exception
            App.BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Fatal, ex)
        Finally
            ' Runs even after an exception, so the result reflects how many tables were handled
            ' before it.
            bolReturn = (nFixCorrects = 5)
        End Try

        Return bolReturn
    End Function

#End Region

#Region " Metodi protetti "

#End Region

#Region " Metodi privati "

#End Region


End Class
