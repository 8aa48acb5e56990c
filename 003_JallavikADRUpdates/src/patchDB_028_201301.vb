' Corrects rows of the CALVIVAN table from three maps of row ID to replacement text taken from
' project resources. One map sets the Classe column and one sets SottoClasse. The third either
' replaces a row's Rifiuto text or deletes the row when the text is empty. The whole table is
' loaded once, the maps are applied in memory with a log line per row, and a single adapter update
' writes every change and delete.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets
Imports System.Collections.Generic

''' <summary>
''' The attribute carries the same number, title and product code that the ID, CI and Prodotto
''' properties below return.
''' </summary>
<AutoFix(28, "Versione 2013.1 - Aggiornamento dei codici CALVIVAN", False, "ADRFUL")>
Public Class patchDB_028_201301
    Inherits absPatchSQL

#Region "Proprieta (versioni)"

    ''' <summary>
    ''' Titolo del problema corretto
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2013.1 - Aggiornamento dei codici CALVIVAN"
        End Get
    End Property

    ''' <summary>
    ''' Descrizione del problema
    ''' </summary>
    ''' <history>
    ''' </history>
    Public Overrides ReadOnly Property DS As String
        Get
            ' ID - 1 puts 27 into the text for this patch, whose ID is 28.
            Return CI & Environment.NewLine & "ID: " & (ID - 1).ToString & "; AN: 1342" & Environment.NewLine & "Aggiornamento dei codici CALVIVAN"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 28
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 7, index 2 gives 1, and any other index gives 0.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 7
                Case 2
                    Return 1
                Case Else
                    Return 0
            End Select
        End Get
    End Property

#End Region

    Public Overrides Function RunFix() As Boolean
        Dim bTest As Boolean = False

        ' The 5 is only an initial capacity, and the maps grow as entries are added. Keys must be
        ' unique: Add throws on a repeated ID, and the catch turns that into a False result.
        Dim Changes As New Dictionary(Of Integer, String)(5)
        Dim SubChanges As New Dictionary(Of Integer, String)(5)
        Dim Deletes As New Dictionary(Of Integer, String)(5)

        Try

            ' Keys are CALVIVAN row IDs, and each value replaces that row's Classe column.
            Changes.Add(7, My.Resources.CALVIVAN02)

            Changes.Add(121, My.Resources.CALVIVAN08)
            Changes.Add(122, My.Resources.CALVIVAN08)
            Changes.Add(123, My.Resources.CALVIVAN08)
            Changes.Add(124, My.Resources.CALVIVAN08)
            Changes.Add(125, My.Resources.CALVIVAN08)
            Changes.Add(126, My.Resources.CALVIVAN08)
            Changes.Add(127, My.Resources.CALVIVAN08)
            Changes.Add(128, My.Resources.CALVIVAN08)
            Changes.Add(129, My.Resources.CALVIVAN08)
            Changes.Add(130, My.Resources.CALVIVAN08)
            Changes.Add(131, My.Resources.CALVIVAN08)
            Changes.Add(132, My.Resources.CALVIVAN08)
            Changes.Add(133, My.Resources.CALVIVAN08)
            Changes.Add(134, My.Resources.CALVIVAN08)
            Changes.Add(135, My.Resources.CALVIVAN08)
            Changes.Add(136, My.Resources.CALVIVAN08)
            Changes.Add(137, My.Resources.CALVIVAN08)

            ' SubChanges uses the same row-ID keys but its values replace the SottoClasse column
            ' instead of Classe.
            SubChanges.Add(287, My.Resources.CALVIVAN1601)
            SubChanges.Add(288, My.Resources.CALVIVAN1601)
            SubChanges.Add(289, My.Resources.CALVIVAN1601)
            SubChanges.Add(290, My.Resources.CALVIVAN1601)
            SubChanges.Add(291, My.Resources.CALVIVAN1601)
            SubChanges.Add(292, My.Resources.CALVIVAN1601)
            SubChanges.Add(293, My.Resources.CALVIVAN1601)
            SubChanges.Add(294, My.Resources.CALVIVAN1601)
            SubChanges.Add(295, My.Resources.CALVIVAN1601)

            SubChanges.Add(315, My.Resources.CALVIVAN1607)
            SubChanges.Add(316, My.Resources.CALVIVAN1607)

            SubChanges.Add(325, My.Resources.CALVIVAN1610)
            SubChanges.Add(326, My.Resources.CALVIVAN1610)

            SubChanges.Add(368, My.Resources.CALVIVAN1903)
            SubChanges.Add(369, My.Resources.CALVIVAN1903)

            ' Deletes holds two kinds of entry. A non-empty text replaces the Rifiuto column, and
            ' an empty one marks the row for deletion.
            Deletes.Add(246, My.Resources.CALVIVAN130104)
            Deletes.Add(247, My.Resources.CALVIVAN130105)

            ' Row 346 carries an empty string, so it is the entry that gets deleted rather than
            ' renamed.
            Deletes.Add(346, String.Empty)

            ' The counts here are 18 Classe changes (ID 7 plus IDs 121 to 137), 15 sub-class
            ' changes and 3 Deletes entries, giving an ItemCount of 36.
            ItemCount = Changes.Count + Deletes.Count + SubChanges.Count
            ItemCurrent = 0

            Dim Parcel As New adrfuDataSet

            Using TA As New adrfuDataSetTableAdapters.CALVIVANTableAdapter
                ' The full table is filled so FindByID can reach any ID in the maps, since it
                ' searches only rows already loaded.
                TA.Fill(Parcel.CALVIVAN)
            End Using

            For Each IDCalvivan In Changes.Keys
                Dim MCER As adrfuDataSet.CALVIVANRow

                MCER = Parcel.CALVIVAN.FindByID(IDCalvivan)
                If MCER Is Nothing Then
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare il rifiuto con id {0}", IDCalvivan)
                Else
                    MCER.Classe = Changes.Item(IDCalvivan)

                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta la classe per il rifiuto {0} (ID: {1})", MCER.CALVIVAN, MCER.ID)
                End If

                ' ItemCurrent advances whether or not the row was found. A missing ID therefore
                ' produces only a warning and still counts toward the final comparison.
                ItemCurrent += 1
            Next

            For Each IDCalvivan In SubChanges.Keys
                Dim MCER As adrfuDataSet.CALVIVANRow

                MCER = Parcel.CALVIVAN.FindByID(IDCalvivan)
                If MCER Is Nothing Then
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare il rifiuto con id {0}", IDCalvivan)
                Else
                    MCER.SottoClasse = SubChanges.Item(IDCalvivan)

                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta la sotto-classe per il rifiuto {0} (ID: {1})", MCER.CALVIVAN, MCER.ID)
                End If

                ' The same rule applies here: a missing ID is logged as a warning and still
                ' counted.
                ItemCurrent += 1
            Next

            For Each IDCalvivan In Deletes.Keys
                Dim MCER As adrfuDataSet.CALVIVANRow

                MCER = Parcel.CALVIVAN.FindByID(IDCalvivan)
                If MCER Is Nothing Then
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile trovare il rifiuto con id {0}", IDCalvivan)
                Else
                    Dim Descrizione As String = Deletes.Item(IDCalvivan)
                    ' IsNullOrEmpty sends the empty value of ID 346 to deletion and the two
                    ' resource texts of IDs 246 and 247 to a rename.
                    If String.IsNullOrEmpty(Descrizione) Then
                        ' Elimina il rifiuto
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Eliminato il rifiuto {0} (ID: {1})", MCER.CALVIVAN, MCER.ID)
                        ' Delete only marks the row as Deleted. The log line comes first because
                        ' reading columns of a deleted row raises DeletedRowInaccessibleException.
                        ' The removal reaches the database through the Update below.
                        MCER.Delete()
                    Else
                        ' Modfica la descrizione
                        MCER.Rifiuto = Descrizione
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Corretta la descrizione del rifiuto {0} (ID: {1})", MCER.CALVIVAN, MCER.ID)
                    End If
                End If

                ItemCurrent += 1
            Next

            Using TA As New adrfuDataSetTableAdapters.CALVIVANTableAdapter
                ' Updating the whole table sends modified rows as updates and deleted rows as
                ' deletes, while unchanged rows produce no command.
                TA.Update(Parcel.CALVIVAN)
            End Using

            ' Verifica se le operazioni sono tutte avvenute
            bTest = (ItemCurrent = ItemCount)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            bTest = False
        End Try

        Return bTest
    End Function

End Class
