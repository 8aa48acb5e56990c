' Counts the Statistiche rows whose UtenteCreazioneCI starts with the current user's CI value and
' whose dtModifica is at or after a start date, and shows the number in a dashboard top tile. The
' start date is DateStart, computed lazily as the current time minus Interval, which falls back to
' 180 days. proInit resets both backing fields to sentinel values so that they are recomputed on
' the next read. proExecuteQuery binds the user and the date as parameters to the fixed Query and
' returns the count as text.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace UI.Widgets

    <NAVPage("/home/dashboard/tiles:wdgTileRecentsCount", "Visualizza il numero di elementi che hai modificato recentemente", "it")>
    Public Class wdgTileRecentsCount
        Inherits tagGnDivTopTile

        ''' <summary>
        ''' The 180-day default applies only while the field holds TimeSpan.MinValue, the sentinel
        ''' that proInit stores. Changing Interval after DateStart has been computed does not move
        ''' DateStart.
        ''' </summary>
        Public Property Interval As System.TimeSpan
            Get
                If tsInterval = System.TimeSpan.MinValue Then
                    tsInterval = New TimeSpan(180, 0, 0, 0)
                End If

                Return tsInterval
            End Get
            Set(value As System.TimeSpan)
                If value <> tsInterval Then
                    tsInterval = value
                End If
            End Set
        End Property
        Private tsInterval As System.TimeSpan

        Public Property DateStart As System.DateTime
            Get
                ' Comparing with Nothing tests for DateTime.MinValue, which proInit stores. The
                ' first read caches Now minus Interval, for example 180 days before that moment,
                ' and later reads reuse the cached value.
                If dtDateStart = Nothing Then
                    dtDateStart = Now.Subtract(Interval)
                End If

                Return dtDateStart
            End Get
            Protected Set(value As System.DateTime)
                If dtDateStart <> value Then
                    dtDateStart = value
                End If
            End Set
        End Property
        Private dtDateStart As System.DateTime

        Public Overrides ReadOnly Property Query As String
            Get
                ' Both values are bound as parameters. LIKE @user + '%' makes this a prefix match
                ' on the user's CI.
                Return "SELECT COUNT (Statistiche.GUID) FROM Statistiche WHERE ( UtenteCreazioneCI LIKE @user + '%' ) AND ( dtModifica >= @dtStart ) "
            End Get
        End Property

        Protected Overrides Function proExecuteQuery() As String
            ' The base value is kept if no connection string is configured.
            Dim strResult As String = MyBase.proExecuteQuery()

            Dim strConn As String = BaseApp.Current.ConnectionMan.MyConnection("wdgTileRecentsCount.wdg_ValueProvider").ConnectionString
            If Not String.IsNullOrEmpty(strConn) Then

                'Effettuiamo la query:

                Dim cFDT As DataToolsFactory = DataToolsFactory.Current(BaseApp.Current.ConnectionMan.DatabaseType)
                Using dbConn As System.Data.Common.DbConnection = cFDT.Activate(Of System.Data.Common.DbConnection)(strConn)

                    dbConn.Open()
                    Using dbCmd As System.Data.Common.DbCommand = cFDT.Activate(Of System.Data.Common.DbCommand)(Me.Query, dbConn)

                        'Aggiungiamo i parametri personalizzati:
                        Dim sUser As String = System.Text.RegularExpressions.Regex.Replace(CStr(Users.clUtente.CurrentUser.Campi("CI", String.Empty)), "([%_\[])", "[$1]")
                        ' Before binding, every %, _ and [ in the CI text is wrapped in brackets
                        ' so that LIKE treats it literally; for example, "ab_1" becomes "ab[_]1"
                        ' and no longer matches "abX1".
                        dbCmd.Parameters.AddRange(New System.Data.Common.DbParameter() {
                            cFDT.Activate(Of System.Data.Common.DbParameter)("@user", sUser),
                            cFDT.Activate(Of System.Data.Common.DbParameter)("@dtStart", DateStart)
                        })

                        ' The COUNT result is converted to the tile's text.
                        strResult = CStr(dbCmd.ExecuteScalar)

                    End Using
                End Using
            End If

            Return strResult
        End Function

        Protected Overrides Sub proInit()

            ' The sentinels are set before MyBase.proInit runs, so Interval and DateStart are
            ' recomputed on their next read.
            Me.tsInterval = System.TimeSpan.MinValue
            Me.dtDateStart = System.DateTime.MinValue

            MyBase.proInit()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the value provider.
        ''' </summary>
        Sub New(ByRef cParentTagNEW As tagBsDivRow)
            Me.New(cParentTagNEW, Nothing)
        End Sub

        Sub New(ByRef cParentTagNEW As tagBsDivRow, deleValueProviderNEW As BsTagValueProviderEventHandler(Of String))
            ' Takes no URL argument; it fixes the clock icon, the initial text "0" and the two
            ' localized captions.
            MyBase.New(
                cParentTagNEW,
                enSymbolsAwesome.fa_clock_o,
                "0",
                BaseApp.GetString("Elementi recenti"),
                BaseApp.GetString("Elementi su cui hai lavorato recentemente"),
                deleValueProviderNEW)

        End Sub

    End Class

End Namespace
