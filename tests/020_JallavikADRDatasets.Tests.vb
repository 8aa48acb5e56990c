' Builds a throwaway adrdata SQLite file, points the ADR datasets' connection-string setting at
' it, and fills the typed adrdataDataSet through its generated TableAdapters. NewAdrData must run
' before any adapter is created, because the adapters take their connection string from that
' setting. One test checks the columns the DataSet computes from CI, DS and Description. The other
' checks how ClearBeforeFill decides whether FillByID adds rows to the table or replaces the ones
' already there.
Imports System.Data.SQLite
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Datasets.adrdataDataSetTableAdapters
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>020: the adrdataDataSet TableAdapters read an adrdata SQLite file into the typed tables.</summary>
    Public Class AdrDatasetsTests

        ''' <summary>
        ''' Declares every ONU column so the file's table has the shape the ONU adapter's queries
        ''' select from; the inserts below fill only ID, ONU, ONUDS, Classe, CT, Divieto and
        ''' IDRevisione and leave the rest NULL.
        ''' </summary>
        Private Const ONU_COLUMNS As String = "ID INTEGER PRIMARY KEY, ONU TEXT, ONUDS TEXT, Classe TEXT, CodiceClassificazione TEXT, GI TEXT, Kemler TEXT, " &
            "Etichetta1 TEXT, Etichetta2 TEXT, Etichetta3 TEXT, Etichetta4 TEXT, DisposizioniSpeciali TEXT, QTALimitate TEXT, QTAEsenti TEXT, " &
            "ImballaggioIstruzioni TEXT, ImballaggioDisposizioniSpeciali TEXT, ImballaggioDisposizioniInComune TEXT, CisterneIstruzioni TEXT, " &
            "CisterneDisposizioniSpeciali TEXT, CisterneADRCodice TEXT, CisterneADRDisposizioniSpeciali TEXT, VeicoliTrasportoInCisterna TEXT, " &
            "CT INTEGER, CodiceRestrizioneGalleria TEXT, DisposizioniSpecialiColli TEXT, DisposizioniSpecialiRinfusa TEXT, " &
            "DisposizioniSpecialiCaricoScarico TEXT, DisposizioniSpecialiEsercizio TEXT, Coefficiente TEXT, QTAMax TEXT, Divieto INTEGER, " &
            "Description TEXT, IDRevisione INTEGER"

        ''' <summary>Makes an adrdata SQLite file and points the TableAdapters' connection string at it.</summary>
        Private Shared Function NewAdrData() As String
            Dim file = IO.Path.Combine(TestSupport.NewTempFolder("adrdata"), "adrdata.sqlite")
            Using cn As New SQLiteConnection("Data Source=" & file)
                cn.Open()
                Exec(cn, "CREATE TABLE adrPericolo (ID INTEGER PRIMARY KEY, CI TEXT, DS TEXT, Description TEXT)")
                Exec(cn, "CREATE TABLE ONU (" & ONU_COLUMNS & ")")
                ' The second hazard gets a NULL Description, so a test can see how the typed row
                ' and the computed columns handle a missing value.
                For Each p In {New Object() {1L, "F", "Infiammabile", "Flammable"}, New Object() {2L, "T", "Tossico", DBNull.Value}}
                    Exec(cn, "INSERT INTO adrPericolo (ID, CI, DS, Description) VALUES (@id, @ci, @ds, @description)",
                         New SQLiteParameter("@id", p(0)), New SQLiteParameter("@ci", p(1)), New SQLiteParameter("@ds", p(2)), New SQLiteParameter("@description", p(3)))
                Next
                For Each o In {New Object() {10L, "1203", "BENZINA", "3"}, New Object() {11L, "1090", "ACETONE", "3"}}
                    Exec(cn, "INSERT INTO ONU (ID, ONU, ONUDS, Classe, CT, Divieto, IDRevisione) VALUES (@id, @onu, @onuds, @classe, 2, 0, 1)",
                         New SQLiteParameter("@id", o(0)), New SQLiteParameter("@onu", o(1)), New SQLiteParameter("@onuds", o(2)), New SQLiteParameter("@classe", o(3)))
                Next
            End Using
            ' The setting is shared by the whole process, so each call points every adapter
            ' created afterwards at the newest file; this gives each test its own fresh data.
            Global.Jallavik.ADR.Datasets.My.MySettings.Default("adrdataConnectionString") = "Data Source=" & file
            Return file
        End Function

        ''' <summary>
        ''' Runs one statement with any number of parameters; when none are passed, AddRange
        ''' receives an empty array and the statement runs as written.
        ''' </summary>
        Private Shared Sub Exec(cn As SQLiteConnection, sql As String, ParamArray parameters() As SQLiteParameter)
            Using cmd = cn.CreateCommand()
                cmd.CommandText = sql
                cmd.Parameters.AddRange(parameters)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        <Fact>
        Public Sub PericoloAdapterFillsTypedRowsWithTheDataSetExpressions()
            NewAdrData()
            Dim ds As New adrdataDataSet()
            Using da As New adrPericoloTableAdapter
                ' Fill returns the number of rows it loaded: the two hazards inserted above.
                Assert.Equal(2, da.Fill(ds.adrPericolo))
            End Using

            Dim row As adrdataDataSet.adrPericoloRow = ds.adrPericolo.FindByID(1)
            Assert.Equal("F", row.CI)
            Assert.Equal("Flammable", row.Description)
            ' The columns that the DataSet computes from CI, DS and Description.
            Assert.Equal("F - Infiammabile", row.CIDS)
            Assert.Equal("F - Flammable", row.CIDescription)
            Dim tossico = ds.adrPericolo.FindByID(2)
            Assert.True(tossico.IsDescriptionNull())
            ' Row 2 has no Description, yet CIDS is still built from CI and DS alone.
            Assert.Equal("T - Tossico", tossico.CIDS)
        End Sub

        <Fact>
        Public Sub OnuFillByIdAddsRowsWhenClearBeforeFillIsOff()
            NewAdrData()
            Dim ds As New adrdataDataSet()
            ' With ClearBeforeFill off, the rows from the first FillByID remain when the second
            ' one runs, so IDs 10 and 11 end up in the table together.
            Using da As New ONUTableAdapter() With {.ClearBeforeFill = False}
                da.FillByID(ds.ONU, 10)
                da.FillByID(ds.ONU, 11)
            End Using
            Assert.Equal(2, ds.ONU.Count)
            Assert.Equal("BENZINA", ds.ONU.FindByID(10).ONUDS)
            Assert.Equal("1090", ds.ONU.FindByID(11).ONU)

            ' With the default ClearBeforeFill each fill replaces the table's rows.
            Using da As New ONUTableAdapter()
                da.FillByID(ds.ONU, 10)
            End Using
            Assert.Equal(1, ds.ONU.Count)
            ' After the replacing fill only the row with ID 10 is left, at index 0.
            Assert.Equal(10L, ds.ONU(0).ID)
        End Sub
    End Class
End Namespace
