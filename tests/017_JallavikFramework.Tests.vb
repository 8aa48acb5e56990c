' Exercises the framework library through small subclasses of its abstract types. FrameworkTestApp
' is the application the tests start with BaseApp.Current(GetType(FrameworkTestApp)).Start, and
' FrameworkTestThemeManager is a themed manager the theme tests save and load through. The
' remaining classes cover the connection manager's default SQLite connection, the DataSet
' retriever and search engine, the CSV reader, the filterable binding list, some grid and list
' controls, and user authorizations. Some tests add tables or rows to the running application's
' LocaleDataSet, and a few first check whether the table is already there.
Imports System.Data.Common
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI.EasyRender
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>The smallest application: BaseApp with its abstract members, as a program would derive it.</summary>
    Public Class FrameworkTestApp
        Inherits BaseApp

        ''' <summary>
        ''' The overrides return fixed values, enough for BaseApp to be instantiated and started in
        ''' a test process.
        ''' </summary>
        Public Overrides ReadOnly Property WindowsTitle As String
            Get
                Return "Framework test"
            End Get
        End Property

        Public Overrides ReadOnly Property ProductInternalCode As String
            Get
                Return "TSTFUL"
            End Get
        End Property

        Public Overrides ReadOnly Property DatabaseInternalCode(iDatabaseVersion As Integer) As String
            Get
                ' The code is "TST" followed by the version, e.g. 3 gives "TST3". The SQLite test
                ' below matches its 'TSTFUL' row with LIKE 'TST%'.
                Return "TST" & iDatabaseVersion.ToString()
            End Get
        End Property

        ''' <summary>
        ''' Neither start method opens anything, and both return 0; the loop below returns True at
        ''' once.
        ''' </summary>
        Public Overrides Function StartWindowsFormApplication(args() As String) As Integer
            Return 0
        End Function

        Public Overrides Function StartConsoleApplication(args() As String) As Integer
            Return 0
        End Function

        Public Overrides Function WindowsFormApplicationLoop() As Boolean
            Return True
        End Function
    End Class

    ''' <summary>017: the connection manager's default local SQLite connection, as the programs start through it.</summary>
    Public Class FrameworkConnectionTests

        ''' <summary>The running application, started as a program starts it (logger, event manager, extensions).</summary>
        Private Shared Function StartedApp() As BaseApp
            ' Start is called on every use, including when the application is already running from
            ' another test.
            Dim app As BaseApp = BaseApp.Current(GetType(FrameworkTestApp))
            app.Start(New String() {})
            Return app
        End Function

        ''' <summary>
        ''' The manager is set to SQLite with a database name and folder, the two values
        ''' DefaultLocalConnection is built from.
        ''' </summary>
        Private Shared Function NewManager(sKey As String, sName As String, sFolder As String) As clConnectionManager
            Dim app As BaseApp = StartedApp()
            Dim cm As clConnectionManager = app.ConnectionMan(sKey)
            cm.DatabaseType = enDBMSTypes.SQLite
            cm.DefaultDatabaseName = sName
            cm.DefaultDatabasePath = sFolder
            Return cm
        End Function

        <Fact>
        Public Sub DefaultLocalSQLiteConnectionOpensTheDatabaseFileInTheDefaultFolder()
            Dim dir As String = TestSupport.NewTempFolder("fw017")
            Dim cm As clConnectionManager = NewManager("Fw017Open", "Archivio", dir)

            ' Data Source is the folder joined with the name plus ".sqlite", so "Archivio" in dir
            ' gives dir\Archivio.sqlite.
            Dim bld As DbConnectionStringBuilder = cm.DefaultLocalConnection
            Dim sFile As String = IO.Path.Combine(dir, "Archivio.sqlite")
            Assert.Equal(sFile, CStr(bld("Data Source")))

            ' The same factory the retrievers use opens it: the file is created and holds data.
            Dim fct As DataToolsFactory = DataToolsFactory.Current(enDBMSTypes.SQLite)
            ' Activate(Of T) creates the provider's connection and commands for SQLite, and Open
            ' creates the database file if it is missing.
            Using cn As DbConnection = fct.Activate(Of DbConnection)(bld.ConnectionString)
                cn.Open()
                ' A single command runs both statements, creating the table and inserting one row.
                Using cmd As DbCommand = fct.Activate(Of DbCommand)("CREATE TABLE fraVersione (ID INTEGER, Prodotto TEXT); INSERT INTO fraVersione VALUES (1, 'TSTFUL');", cn)
                    cmd.ExecuteNonQuery()
                End Using
                Using cmd As DbCommand = fct.Activate(Of DbCommand)("SELECT COUNT(ID) FROM fraVersione WHERE Prodotto LIKE 'TST%'", cn)
                    ' SQLite returns COUNT as a 64-bit integer, hence CLng and the Long literal
                    ' 1L.
                    Assert.Equal(1L, CLng(cmd.ExecuteScalar()))
                End Using
            End Using
            Assert.True(IO.File.Exists(sFile))
        End Sub

        <Fact>
        Public Sub RenamingTheDatabaseDropsTheCachedDefaultConnection()
            Dim dir As String = TestSupport.NewTempFolder("fw017")
            Dim cm As clConnectionManager = NewManager("Fw017Rename", "Primo", dir)
            ' The first read builds and caches the connection for "Primo".
            Assert.Equal(IO.Path.Combine(dir, "Primo.sqlite"), CStr(cm.DefaultLocalConnection.Item("Data Source")))

            cm.DefaultDatabaseName = "Secondo"

            ' After the rename, the same property must give the "Secondo" path rather than the
            ' cached "Primo" one.
            Assert.Equal(IO.Path.Combine(dir, "Secondo.sqlite"), CStr(cm.DefaultLocalConnection.Item("Data Source")))
        End Sub

        <Fact>
        Public Sub ServerDatabaseFoldersGetATrailingBackslash()
            Dim app As BaseApp = StartedApp()
            Dim cm As clConnectionManager = app.ConnectionMan("Fw017Server")
            cm.DatabaseType = enDBMSTypes.SQLClient

            ' For a SQL Client manager the path gains a trailing backslash: "C:\Dati" is read back
            ' as "C:\Dati\".
            cm.DefaultDatabasePath = "C:\Dati"

            Assert.Equal("C:\Dati\", cm.DefaultDatabasePath)
        End Sub

        <Fact>
        Public Sub SQLiteDatabaseFileIsFoundInAFolderGivenWithoutATrailingSeparator()
            Dim dir As String = TestSupport.NewTempFolder("fw017")
            Dim cm As clConnectionManager = NewManager("Fw017Check", "Archivio", dir)
            ' An empty file is enough for the check. The folder from NewTempFolder is joined
            ' without a trailing separator.
            IO.File.WriteAllBytes(IO.Path.Combine(dir, "Archivio.sqlite"), New Byte() {})

            Assert.True(cm.CheckDatabaseFile())
        End Sub

    End Class

    ''' <summary>017: the DataSet retriever that pages a table of a DataSet, and the search engine over such tables.</summary>
    Public Class FrameworkDataSetRetrieverTests

        <Fact>
        Public Sub ANewFilterOnTheSameRetrieverCountsTheRowsItKeeps()
            Dim ds As New System.Data.DataSet()
            Dim dt As System.Data.DataTable = ds.Tables.Add("Articoli")
            dt.Columns.Add("ID", GetType(Integer))
            dt.Columns.Add("Attivo", GetType(Boolean))
            ' Rows 1 to 5 are added, and only IDs 1 and 2 are active (i <= 2).
            For i As Integer = 1 To 5
                dt.Rows.Add(i, i <= 2)
            Next
            Dim dr As New Global.Jallavik.Framework.Data.LINQ.clDataSetRetriever(ds, "Articoli")
            Assert.Equal(5, dr.RowCount)

            ' The filter is set on the same retriever that already counted 5, so the count must be
            ' recomputed to give 2.
            dr.WhereADD = "Attivo = True"

            Assert.Equal(2, dr.RowCount)
        End Sub

        <Fact>
        Public Sub MatchesOfTwoTablesWithTheSameKeyStayTwoResults()
            ' The search engine reads its layout tables from the running application's
            ' LocaleDataSet.
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim ds As New System.Data.DataSet()
            For Each sTable As String In {"SeA", "SeB"}
                Dim dt As System.Data.DataTable = ds.Tables.Add(sTable)
                dt.Columns.Add("ID", GetType(Integer))
                dt.Columns.Add("Nome", GetType(String))
                dt.Rows.Add(1, "Acme " & sTable)
            Next
            Dim eng As New Global.Jallavik.Framework.Data.LINQ.clDataSetSearchEngine(ds)
            ' The engine lays out its SearchTables, then its SearchColumns, the first time it reads them.
            eng.Search("acme")
            For Each sTable As String In {"SeA", "SeB"}
                ' Both tables use the key ID = 1 and both names contain "Acme", so results keyed
                ' by ID alone would merge into one.
                BaseApp.Current.LocaleDataSet.Tables("SearchTables").Rows.Add(1, sTable, sTable, "ID", "Nome")
            Next
            eng.Search("acme")
            For Each sTable As String In {"SeA", "SeB"}
                BaseApp.Current.LocaleDataSet.Tables("SearchColumns").Rows.Add(1, sTable, "Nome", "Nome", GetType(String), "SearchInString")
            Next

            Assert.True(eng.Search("acme"))

            ' The test expects two results, one for each source table, and the SeB match carries
            ' its Nome value in CI.
            Assert.Equal(2, eng.ResultsTable.Rows.Count)
            Assert.Equal("Acme SeB", eng.ResultsTable("SeB").Rows(0)("CI"))
        End Sub

    End Class

    ''' <summary>A theme manager as the programs derive it, with themes enabled.</summary>
    Public Class FrameworkTestThemeManager
        Inherits ThemeManager

        ''' <summary>
        ''' Enabled is set in the constructor, so themes are on before any theme is saved or loaded.
        ''' </summary>
        Public Sub New()
            Me.Enabled = True
        End Sub

        ''' <summary>
        ''' Every UI element gets the same colour and icon. "d" is the .NET short date pattern.
        ''' </summary>
        Public Overrides ReadOnly Property ApplicationColor(byStyle As ApplicationUIElement) As Color
            Get
                Return SystemColors.Control
            End Get
        End Property

        Public Overrides ReadOnly Property ApplicationIcon(byStyle As ApplicationUIElement) As Icon
            Get
                Return SystemIcons.Application
            End Get
        End Property

        Public Overrides ReadOnly Property ApplicationDateFormat(byStyle As ApplicationUIElement) As String
            Get
                Return "d"
            End Get
        End Property
    End Class

    ''' <summary>017: a theme saved to its INI text and loaded back (ThemeManager through the INI reader).</summary>
    Public Class FrameworkThemeTests

        Private Shared Function NewManager() As ThemeManager
            ' The application is started before the manager is built, so the manager finds it
            ' running.
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Return New FrameworkTestThemeManager()
        End Function

        <Fact>
        Public Sub SavedThemeLoadsBackTheSameValues()
            Dim tm As ThemeManager = NewManager()
            ' The changed values cover several value kinds and nested objects (Boolean, Integer,
            ' Color, an inset and an enum), so each one's save and load path is exercised.
            Dim source As New EasyRender()
            source.SmoothText = False
            source.NaviBarLayout = 2
            source.Toolstrip.BorderTop = Color.FromArgb(255, 10, 20, 30)
            source.MenuStrip.SeperatorInset = 31
            source.SplitButton.ArrowDisplay = ArrowDisplay.Hover

            Dim ms As New IO.MemoryStream()
            Assert.True(tm.SaveTheme(ms, source))
            ' Writing left the MemoryStream at its end, so it is rewound before LoadTheme reads
            ' it.
            ms.Position = 0
            Dim target As New EasyRender()
            Assert.True(tm.LoadTheme(ms, target))

            Assert.False(target.SmoothText)
            Assert.Equal(2, target.NaviBarLayout)
            ' Colours are compared through ToArgb because Color equality also compares how the
            ' colour was made, not only its channels.
            Assert.Equal(source.Toolstrip.BorderTop.ToArgb(), target.Toolstrip.BorderTop.ToArgb())
            Assert.Equal(31, target.MenuStrip.SeperatorInset)
            Assert.Equal(ArrowDisplay.Hover, target.SplitButton.ArrowDisplay)
        End Sub

        <Fact>
        Public Sub KeysMissingFromTheThemeKeepTheRenderValues()
            Dim tm As ThemeManager = NewManager()
            Dim target As New EasyRender()
            target.NaviBarLayout = 7
            target.Panels.BackgroundAngle = 12.0!
            ' The INI holds a comment line, the section header and a single key.
            Dim ini As String = "; partial theme" & vbCrLf & "[EasyRender]" & vbCrLf & "SmoothText=False" & vbCrLf

            Assert.True(tm.LoadTheme(New IO.MemoryStream(Text.Encoding.UTF8.GetBytes(ini)), target))

            Assert.False(target.SmoothText)
            ' NaviBarLayout and BackgroundAngle have no key in the INI, so they must keep the
            ' values set before loading.
            Assert.Equal(7, target.NaviBarLayout)
            Assert.Equal(12.0!, target.Panels.BackgroundAngle)
        End Sub

    End Class

    ''' <summary>The tab-separated reader that the database patches read their data files with.</summary>
    Public Class FrameworkCsvTests

        <Fact>
        Public Sub TabSeparatedFileWithHeadersReadsRecordsAndQuotedFields()
            ' Q is the double quote character.
            Dim Q As String = ChrW(34)
            ' The first data record has a quoted third field holding a tab and doubled quotes,
            ' which read as one quote each. Then comes an empty line, and a record whose " 7 " has
            ' surrounding spaces.
            Dim text As String = "RowState" & vbTab & "ID" & vbTab & "Nome" & vbCrLf &
                                 "(2) Added" & vbTab & "-5" & vbTab & Q & "Acido " & vbTab & " " & Q & Q & "solforico" & Q & Q & Q & vbCrLf &
                                 vbCrLf &
                                 "(1) Unchanged" & vbTab & " 7 " & vbTab & "Acqua" & vbCrLf
            ' True makes the first record the field headers, and the fields are split on tabs.
            Using csv As New Jallavik.Framework.Data.Csv.CsvReader(New IO.StringReader(text), True, ControlChars.Tab)
                Assert.Equal(3, csv.FieldCount)
                Assert.Equal(New String() {"RowState", "ID", "Nome"}, csv.GetFieldHeaders())

                Assert.True(csv.ReadNextRecord())
                Assert.Equal("(2) Added", csv(0))
                Assert.Equal("-5", csv("ID"))
                Assert.Equal("Acido " & vbTab & " ""solforico""", csv(2))

                ' The empty line is skipped; unquoted values lose their spaces.
                Assert.True(csv.ReadNextRecord())
                Assert.Equal("7", csv(1))
                Assert.Equal("Acqua", csv("Nome"))

                Assert.False(csv.ReadNextRecord())
            End Using
        End Sub

        <Fact>
        Public Sub RecordWithTooFewFieldsIsMalformed()
            ' The default delimiter is the comma. The header names 3 fields and the record has
            ' only 2.
            Dim text As String = "A,B,C" & vbLf & "1,2" & vbLf
            Using csv As New Jallavik.Framework.Data.Csv.CsvReader(New IO.StringReader(text), True)
                ' ThrowException makes a malformed record raise an exception from ReadNextRecord.
                csv.DefaultParseErrorAction = Jallavik.Framework.Data.Csv.ParseErrorAction.ThrowException
                Assert.Throws(Of Jallavik.Framework.Data.Csv.MalformedCsvException)(Function() csv.ReadNextRecord())
            End Using
        End Sub

    End Class

    ''' <summary>017: the filterable list that holds a user's authorizations (clUtente, frmEditorAutorizzazioni).</summary>
    Public Class FrameworkFilterBindingListTests

        ''' <summary>
        ''' Every authorization built here is read-only for the user role and differs only in
        ''' Oggetto.
        ''' </summary>
        Private Shared Function NewAut(sOggetto As String) As Jallavik.Framework.Users.clAutorizzazioneUtente
            Return New Jallavik.Framework.Users.clAutorizzazioneUtente(sOggetto, Jallavik.Framework.Users.enTipoAccesso.ReadOnlyAccess, Jallavik.Framework.Users.enRuoliUtente.Utente)
        End Function

        <Fact>
        Public Sub ItemsAddedWithAddRangeComeBackOnceWhenTheFilterIsRemoved()
            Dim lis As New Jallavik.Framework.Core.FilterBindingList(Of Jallavik.Framework.Users.clAutorizzazioneUtente)
            lis.AddRange({NewAut("Documenti"), NewAut("Utenti")})

            ' The filter is written as "Property = value", here matching one of the two items.
            lis.Filter = "Oggetto = Documenti"
            Assert.Equal(1, lis.Count)

            ' Clearing the filter must bring back both items added with AddRange, each only once.
            lis.Filter = String.Empty
            Assert.Equal(2, lis.Count)
        End Sub

        <Fact>
        Public Sub SortingByAPropertyWithAMissingValuePutsItFirst()
            Dim lis As New Jallavik.Framework.Core.FilterBindingList(Of Jallavik.Framework.Users.clAutorizzazioneUtente)
            ' The middle item has Nothing as its Oggetto, the missing value the sort must place
            ' first.
            lis.AddRange({NewAut("Utenti"), NewAut(Nothing), NewAut("Documenti")})

            Dim prop As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(GetType(Jallavik.Framework.Users.clAutorizzazioneUtente))("Oggetto")
            ' The sort goes through the IBindingList interface, as a bound grid would request it.
            DirectCast(lis, System.ComponentModel.IBindingList).ApplySort(prop, System.ComponentModel.ListSortDirection.Ascending)

            Assert.Equal(New String() {Nothing, "Documenti", "Utenti"}, lis.Select(Function(a) a.Oggetto).ToArray())
        End Sub

    End Class

    ''' <summary>017: a grid's disabled check box and the locale list, as the windows fill them.</summary>
    Public Class FrameworkControlsTests

        <Fact>
        Public Sub DisableCheckBoxCellOnANullDatabaseFieldStaysEnabled()
            Using grid As New System.Windows.Forms.DataGridView()
                ' The disabled values are 0 and 1. DBNull matches neither, so the cell is expected
                ' to stay enabled.
                Dim col As New Jallavik.Framework.UI.Grid.DataGridViewDisableCheckBoxColumn()
                col.FalseDisabledValue = 0
                col.TrueDisabledValue = 1
                grid.Columns.Add(col)
                grid.Rows.Add(DBNull.Value)

                Dim cell As Jallavik.Framework.UI.Grid.DataGridViewDisableCheckBoxCell = CType(grid.Rows(0).Cells(0), Jallavik.Framework.UI.Grid.DataGridViewDisableCheckBoxCell)

                Assert.True(cell.Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub LocaleSetBeforeInitIsSelectedByInit()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim ds As DataSet = BaseApp.Current.LocaleDataSet
            ' LocalList is added only when missing, with two locales.
            If Not ds.Tables.Contains("LocalList") Then
                Dim t As DataTable = ds.Tables.Add("LocalList")
                t.Columns.Add("CI", GetType(String))
                t.Columns.Add("DS", GetType(String))
                t.Rows.Add("IT", "Italiano")
                t.Rows.Add("EN", "English")
            End If
            Using combo As New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
                combo.ImageList = New System.Windows.Forms.ImageList()
                combo.Sort = "CI ASC"
                ' The locale is set before Init. With "CI ASC" EN sorts first, so Init must select
                ' IT by key rather than taking the first item.
                combo.SelectedLocaleCI = "IT"

                Assert.True(combo.Init())

                Assert.Equal("IT", combo.SelectedLocaleCI)
                Assert.Equal("IT", CType(combo.SelectedItem, Jallavik.Framework.UI.ComboBoxes.ImageComboBoxItem).Key.ToString())
            End Using
        End Sub

        ''' <summary>A layout's check column (type 2), with no theme manager, draws True and False with different images.</summary>
        <Fact>
        Public Sub CheckColumnWithoutThemeDrawsTrueAndFalseApart()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            ' Every column is left as String. The row fills the first five columns, giving column
            ' "Fatto" the type 2.
            Dim t As DataTable = BaseApp.Current.LocaleDataSet.Tables.Add("TableLayout")
            For Each sCol In {"ID", "CI", "ColumnName", "ColumnText", "ColumnType", "StateTable", "StateColumn", "FillWeight", "MinimumWidth", "Width"}
                t.Columns.Add(sCol)
            Next
            t.Rows.Add(1, "TEST.CHECK", "Fatto", "Fatto", 2)
            Using lv As New Jallavik.Framework.UI.ucDataListView()
                Assert.True(lv.LoadLayout("TEST.CHECK"))
                Dim ren As BrightIdeasSoftware.BaseRenderer = CType(lv.AllColumns(0).Renderer, BrightIdeasSoftware.BaseRenderer)
                ' The renderer draws a value onto an 18 by 18 bitmap, and the result is its 324
                ' pixels as ARGB values, read row by row (x = i Mod 18, y = i \ 18).
                Dim Draw = Function(oValue As Object) As String
                               Using bmp As New Bitmap(18, 18), g As Graphics = Graphics.FromImage(bmp)
                                   ren.Aspect = oValue
                                   ren.Render(g, New Rectangle(0, 0, 18, 18))
                                   Return String.Join(",", Enumerable.Range(0, 324).Select(Function(i) bmp.GetPixel(i Mod 18, i \ 18).ToArgb()))
                               End Using
                           End Function
                ' Equal strings would mean True and False drew the same image.
                Assert.NotEqual(Draw(True), Draw(False))
            End Using
        End Sub

        <Fact>
        Public Sub SpringableHostWithCanSpringFalseKeepsItsWidth()
            Using bar As New System.Windows.Forms.ToolStrip() With {.Width = 600}
                ' A 100-wide text box is hosted in a 600-wide bar. Its preferred width must stay
                ' 100 rather than grow into the free space.
                Dim host As New Jallavik.Framework.UI.Bars.ToolStripSpringableControlHost(New System.Windows.Forms.TextBox() With {.Width = 100})
                bar.Items.Add(host)

                Assert.Equal(100, host.GetPreferredSize(Size.Empty).Width)
            End Using
        End Sub

    End Class

    ''' <summary>017: a user's authorizations, as the programs assign, save and load them.</summary>
    Public Class FrameworkUserTests

        ''' <summary>
        ''' Each user gets a "Documento" authorization with the given ID, allowed by default and
        ''' assigned through AssegnaUtente.
        ''' </summary>
        Private Shared Function NewUser(iAutID As Integer) As Jallavik.Framework.Users.clUtente
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim cUser As New Jallavik.Framework.Users.clUtente()
            cUser.UserGUID = Guid.NewGuid()
            Dim cAut As New Jallavik.Framework.Users.clAutorizzazioneUtente("Documento", Jallavik.Framework.Users.enTipoAccesso.ReadWriteAccess, Jallavik.Framework.Users.enRuoliUtente.Ospite)
            cAut.ID = iAutID
            cAut.ValoreDefault = Jallavik.Framework.Users.enValoreAutorizzazione.Consenti
            cAut.AssegnaUtente(cUser)
            Return cUser
        End Function

        <Fact>
        Public Sub AuthorizationFileOfAnotherUserIsRefusedAndLeavesTheOwnAuthorizations()
            ' The first user's authorizations (ID 7) are saved to a stream, then offered to a
            ' second user who holds ID 3.
            Dim cRossi As Jallavik.Framework.Users.clUtente = NewUser(7)
            Dim ms As IO.Stream = New IO.MemoryStream()
            Assert.True(cRossi.SaveAutorizzazioni(ms))
            Dim cBianchi As Jallavik.Framework.Users.clUtente = NewUser(3)

            ms.Position = 0
            Assert.False(cBianchi.LoadAutorizzazioni(ms))

            ' The refused load adds nothing: ID 7 is absent, and the user's own ID 3 is still
            ' present.
            Assert.Null(cBianchi.Autorizzazioni(7))
            Assert.NotNull(cBianchi.Autorizzazioni(3))
        End Sub

        <Fact>
        Public Sub ChangingOneUsersGuidValueLeavesTheTemplateAndOtherUsers()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim gDoc As Guid = Guid.NewGuid()
            ' The template allows gDoc. Each AssegnaUtente call returns the authorization for that
            ' user.
            Dim cTemplate As New Jallavik.Framework.Users.clAutorizzazioneUtente("Documento", Jallavik.Framework.Users.enTipoAccesso.ReadWriteAccess, Jallavik.Framework.Users.enRuoliUtente.Ospite)
            cTemplate.ID = 5
            cTemplate(gDoc) = Jallavik.Framework.Users.enValoreAutorizzazione.Consenti
            Dim cRossi As New Jallavik.Framework.Users.clUtente() With {.UserGUID = Guid.NewGuid()}
            Dim cBianchi As New Jallavik.Framework.Users.clUtente() With {.UserGUID = Guid.NewGuid()}
            Dim cAutRossi As Jallavik.Framework.Users.clAutorizzazioneUtente = cTemplate.AssegnaUtente(cRossi)
            Dim cAutBianchi As Jallavik.Framework.Users.clAutorizzazioneUtente = cTemplate.AssegnaUtente(cBianchi)

            ' Only the first user's copy is set to Nega; the template and the second user must
            ' still read Consenti.
            cAutRossi(gDoc) = Jallavik.Framework.Users.enValoreAutorizzazione.Nega

            Assert.Equal(Jallavik.Framework.Users.enValoreAutorizzazione.Consenti, cTemplate(gDoc))
            Assert.Equal(Jallavik.Framework.Users.enValoreAutorizzazione.Consenti, cAutBianchi(gDoc))
        End Sub

        <Fact>
        Public Sub LogoutEndsTheSession()
            Dim cRossi As Jallavik.Framework.Users.clUtente = NewUser(7)
            ' Login is expected to succeed before Logout is tried, so the test checks that an open
            ' session is ended.
            Assert.True(cRossi.Login())

            Assert.True(cRossi.Logout())

            Assert.False(cRossi.IsLogged)
        End Sub

    End Class

End Namespace
