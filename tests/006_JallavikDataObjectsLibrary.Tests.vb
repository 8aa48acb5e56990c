' Tests the data-object library through one test data object for table "Voce" and one companion
' that handles clone commands on its behalf. A clone starts at the factory-created data object,
' whose Execute passes it through DataObjectHelper's hooks to the companion. The companion copies
' each keyed row under a new Guid, fills an index of old and new keys and cancels the data
' object's own work. The test then reads the index and state changes back from the command.
' Further tests cover command copies for child tables, how DataObjectCommandHelper classifies key
' values, and a compressed export and import with its version check.
Imports Xunit
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces

Namespace Jallavik.Tests

    ''' <summary>A data object of the tests: table "Voce", its work done by its companions, as in 018.</summary>
    <DataObject("test006.sqlclient", "Voce")>
    Public Class doVoce006
        Implements IDataObject(Of DataSet)

        ''' <summary>
        ''' Companions returns this list itself, so additions made through that property land here;
        ''' after factory.Create the test finds exactly one comClone006 in it.
        ''' </summary>
        Private lisCompanions As New List(Of IDataObjectCompanion)
        ''' <summary>
        ''' Set through FactoryParent; the test expects it to be the factory that created the
        ''' object.
        ''' </summary>
        Private cFactory As DataObjectFactory
        ''' <summary>
        ''' Defaults to the table named in the DataObject attribute, which is also the table NewVoci
        ''' builds.
        ''' </summary>
        Private sTable As String = "Voce"

        ''' <summary>
        ''' Does no work of its own between the before and after hooks and hands back the same
        ''' dataset it received.
        ''' </summary>
        Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill
            DataObjectHelper.BeforeFill(Me, ds, command)
            DataObjectHelper.AfterFill(Me, ds, command)
            Return ds
        End Function

        Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
            DataObjectHelper.BeforeUpdate(Me, ds, command)
            DataObjectHelper.AfterUpdate(Me, ds, command)
            Return ds
        End Function

        ''' <summary>
        ''' BeforeExecute's result decides whether the object's own work runs. In the tests it is
        ''' false once the clone companion sets e.Cancel, leaving ReturnValue Nothing, and true for
        ''' a plain "Count" command.
        ''' </summary>
        Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
            If DataObjectHelper.BeforeExecute(Me, ds, command) Then
                command.ReturnValue = "executed"
            End If
            ' Runs whether or not the own work ran.
            DataObjectHelper.AfterExecute(Me, ds, command)
            Return ds
        End Function

        Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObjectBase.Companions
            Get
                Return lisCompanions
            End Get
        End Property

        Public Property FactoryParent As DataObjectFactory Implements IDataObjectBase.FactoryParent
            Get
                Return cFactory
            End Get
            Set(value As DataObjectFactory)
                cFactory = value
            End Set
        End Property

        Public Property Table As String Implements IDataObjectBase.Table
            Get
                Return sTable
            End Get
            Set(value As String)
                sTable = value
            End Set
        End Property
    End Class

    ''' <summary>The clone companion of the tests: copies the records of a clone command, as 018's comCloneCompanion.</summary>
    <DataObjectCompanion("Jallavik.Tests.doVoce006")>
    Public Class comClone006
        Implements IDataObjectCompanion

        ''' <summary>
        ''' Hands out a handler only for clone commands; every other command gets Nothing, so the
        ''' data object does its own work, as the "Count" command in the tests shows.
        ''' </summary>
        Public ReadOnly Property BeforeExecuteDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeExecuteDelegate
            Get
                Return If(DataObjectCommandHelper.IsClone(command), New DataObjectEventHandler(Of DataObjectEventArgs)(AddressOf BeforeExecute), Nothing)
            End Get
        End Property

        Public Sub BeforeExecute(sender As IDataObject, e As DataObjectEventArgs)
            ' The helper exposes the command as DataObjectCommandClone through Parent and parses
            ' its key; it is disposed at End Using, before e.Cancel is set.
            Using cmd As New DataObjectCommandHelper(Of DataObjectCommandClone)(e.Command)
                ' Each assignment raises OperationStateChanged, so the test sees ProcessingData
                ' and then Completed, in that order and nothing else.
                cmd.Parent.OperationState = enCloneOperationState.ProcessingData
                Dim idx As New clIndexDataset
                ' Rows.Find below relies on the table's primary key being the GUID column, as
                ' NewVoci sets it.
                Dim table As DataTable = e.Source.Tables(e.Table)
                ' An Item key yields the one Guid. Any other key type splits MultipleRecords on
                ' ";", so "g1;g2" gives two Guids. The Select is lazy, so each piece is parsed
                ' inside the loop, and a piece that is not a Guid throws there.
                Dim keys As IEnumerable(Of Guid) = If(cmd.KeyType = enKeyType.Item, {cmd.SingleRecord}, cmd.MultipleRecords.Split(";"c).Select(Function(s) Guid.Parse(s)))

                For Each gKey As Guid In keys
                    ' A key with no row returns Nothing, and the ItemArray read below then throws.
                    Dim row As DataRow = table.Rows.Find(gKey)
                    Dim gNew As Guid = Guid.NewGuid
                    ' Records the old key, an empty parent and the new key for this table. The
                    ' test later expects GetLastItemGUID("Voce") to be the second of the two keys
                    ' cloned.
                    idx.AddIndexRow(gKey, Guid.Empty, gNew, "GUIDP", e.Table)
                    ' This pairing is what FindReplaceGUID and FindOldGUID resolve in both
                    ' directions.
                    idx.AppendReplaceGUID(gKey, gNew)
                    Dim rowNew As DataRow = table.NewRow
                    ' Copies every value, the old GUID included, so the next line must replace it;
                    ' otherwise Rows.Add would hit the primary key a second time.
                    rowNew.ItemArray = row.ItemArray
                    rowNew("GUID") = gNew
                    ' An empty NewName keeps the copied name; the test sets "copia".
                    If Not String.IsNullOrEmpty(cmd.Parent.NewName) Then rowNew("Name") = cmd.Parent.NewName
                    ' With three rows and two keys, the table ends with five rows.
                    table.Rows.Add(rowNew)
                Next
                ' Published only after every key is copied, so the command holds the complete
                ' index.
                cmd.Parent.IndexDataset = idx
                cmd.Parent.OperationState = enCloneOperationState.Completed
            End Using
            ' the data object itself has nothing left to do
            e.Cancel = True
        End Sub

        ''' <summary>
        ''' The four delegates below are also Nothing, so the companion takes no part in fills,
        ''' updates or the after-execute step.
        ''' </summary>
        Public ReadOnly Property BeforeFillDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeFillDelegate
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property BeforeUpdateDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeUpdateDelegate
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property AfterFillDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterFillDelegate
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property AfterUpdateDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterUpdateDelegate
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property AfterExecuteDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterExecuteDelegate
            Get
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' The same order, 1, is given for every delegate name.
        ''' </summary>
        Public ReadOnly Property Order(sDelegateName As String) As Byte Implements IDataObjectCompanion.Order
            Get
                Return 1
            End Get
        End Property
    End Class

    ''' <summary>Tests of 006 JallavikDataObjectsLibrary: commands, helper, factory and companions.</summary>
    Public Class DataObjectsLibraryTests

        ''' <summary>
        ''' Builds table "Voce" with a GUID primary key and one row per name, each under a new Guid;
        ''' with no names the table is empty.
        ''' </summary>
        Private Shared Function NewVoci(ParamArray names() As String) As DataSet
            Dim ds As New DataSet
            With ds.Tables.Add("Voce")
                .Columns.Add("GUID", GetType(Guid))
                .Columns.Add("Name", GetType(String))
                .PrimaryKey = { .Columns("GUID")}
                For Each s As String In names
                    .Rows.Add(Guid.NewGuid, s)
                Next
            End With
            Return ds
        End Function

        ''' <summary>
        ''' A clone as the program runs it: the factory creates the data object of the table with its companion,
        ''' the data object's Execute hands the clone command to the companion through DataObjectHelper, the
        ''' companion reads the keys through DataObjectCommandHelper and copies the records.
        ''' </summary>
        <Fact>
        Public Sub CloneCommand_RunByTheFactoryDataObject_CopiesTheKeyedRecords()
            ' The factory attaches every companion found beside the tests, some of which read the started program.
            Global.Jallavik.Framework.App.BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim ds = NewVoci("uno", "due", "tre")
            ' Rows 0 and 1 are the two records the clone below copies; "tre" stays uncopied.
            Dim gUno = CType(ds.Tables("Voce").Rows(0)("GUID"), Guid), gDue = CType(ds.Tables("Voce").Rows(1)("GUID"), Guid)
            Dim factory As New DataObjectFactory("test006", AppDomain.CurrentDomain.BaseDirectory)

            ' "Voce" resolves to doVoce006 through its DataObject attribute.
            Dim obj As IDataObject(Of DataSet) = factory.Create(Of DataSet)("Voce")
            Assert.IsType(Of doVoce006)(obj)
            Assert.Same(factory, obj.FactoryParent)
            Assert.Single(obj.Companions.OfType(Of comClone006))

            Dim states As New List(Of enCloneOperationState)
            ' Two Guids joined by ";" make the key an ItemList, as asserted below.
            Using cmd As New DataObjectCommandClone("Clone.Voce", gUno.ToString & ";" & gDue.ToString, "Voce") With {.NewName = "copia"}
                ' The sender is the command itself, so the handler captures its state at each
                ' change.
                AddHandler cmd.OperationStateChanged, Sub(s, e) states.Add(CType(s, DataObjectCommandClone).OperationState)
                obj.Execute(ds, cmd)

                Assert.Equal(enKeyType.ItemList, cmd.KeyType)
                Assert.Equal({enCloneOperationState.ProcessingData, enCloneOperationState.Completed}, states.ToArray)
                Assert.Equal(100, cmd.Progress.GlobalProgress)
                Assert.False(cmd.Canceled)
                ' the companion canceled the data object's own work
                Assert.Null(cmd.ReturnValue)

                ' The index the companion assigned at the end of its loop.
                Dim idx = CType(cmd.IndexDataset, clIndexDataset)
                Dim gCopiaUno = idx.FindReplaceGUID(gUno)
                Assert.NotEqual(gUno, gCopiaUno)
                Assert.Equal(gUno, idx.FindOldGUID(gCopiaUno))
                Assert.Equal(gDue, idx.GetLastItemGUID("Voce"))
                Assert.Equal("copia", ds.Tables("Voce").Rows.Find(gCopiaUno)("Name"))
                ' Three original rows plus two copies.
                Assert.Equal(5, ds.Tables("Voce").Rows.Count)
            End Using

            ' a command that is no clone finds no companion delegate: the data object does its own work
            Using cmd As New DataObjectCommand("Count", Nothing, "Voce")
                obj.Execute(ds, cmd)
                Assert.Equal("executed", cmd.ReturnValue)
            End Using
            ' no data object for a table the configuration lacks
            Assert.Null(factory.Create(Of DataSet)("Nessuna"))
        End Sub

        ''' <summary>
        ''' The copies that the data objects hand to their children: same kind of command, the child's table
        ''' first, load parameters per table, and for a clone the index and the state handlers.
        ''' </summary>
        <Fact>
        Public Sub GetCopy_ForAChildTable_KeepsKindIndexHandlersAndLoadParameters()
            Dim raised As Integer = 0
            ' Key, own table "Macchina", then child tables "FascicoloTecnico" and "fraBLOB".
            Using cmd As New DataObjectCommandClone("Clone.Macchina", Guid.NewGuid, "Macchina", "FascicoloTecnico", "fraBLOB")
                cmd.IndexDataset = New clIndexDataset
                AddHandler cmd.OperationStateChanged, Sub(s, e) raised += 1
                ' Without a table name this sets the parameters of the command's own table,
                ' Macchina, which the copy still shows as false.
                cmd.LoadParameters.ClearBeforeFill = False
                cmd.LoadParameters("fraBLOB").Configuration("Lite") = "LITE"

                Dim gChild = Guid.NewGuid
                ' A copy for child table fraBLOB with a key of its own.
                Dim copy = cmd.GetCopy("Clone.Macchina.fraBLOB", "fraBLOB", gChild)

                Dim clone = Assert.IsType(Of DataObjectCommandClone)(copy)
                Assert.Same(cmd, copy.ParentCommand)
                Assert.Same(cmd.IndexDataset, clone.IndexDataset)
                Assert.Equal(gChild, copy.KeyValue)
                ' The copy's table moves to the front and the rest keep their order: Macchina,
                ' FascicoloTecnico, fraBLOB becomes fraBLOB, Macchina, FascicoloTecnico.
                Assert.Equal({"fraBLOB", "Macchina", "FascicoloTecnico"}, copy.ChildTables.ToArray)
                ' the copy's own table is fraBLOB: its parameters are those set for fraBLOB
                Assert.Equal("LITE", copy.LoadParameters.Configuration("Lite"))
                ' fraBLOB's ClearBeforeFill was never changed, so it keeps its default of true.
                Assert.True(copy.LoadParameters.ClearBeforeFill)
                Assert.False(copy.LoadParameters("Macchina").ClearBeforeFill)

                ' The copy shares the original's handlers, so one change on the copy raises the
                ' original's handler once.
                clone.OperationState = enCloneOperationState.LoadingDB
                Assert.Equal(1, raised)
                ' a copy on the same progress reports to it
                Assert.Same(cmd.Progress, cmd.GetCopy("FillIndex", cmd.Progress, Nothing).Progress)
            End Using
        End Sub

        ''' <summary>
        ''' The key rules of DataObjectCommandHelper, which every Fill rests on: a Guid or one Guid as text is an
        ''' Item, a ";" list an ItemList, a list kind holding one Guid becomes the single kind, other text is Unknown.
        ''' </summary>
        <Fact>
        Public Sub CommandHelper_ReadsTheKeyTypeFromTheKeyValue()
            Dim g = Guid.NewGuid
            ' Each tuple holds a key value, the key type preset on the command and the type
            ' expected. For example, a Guid string preset as ParentList becomes Parent, while the
            ' same string preset as Parent becomes Unknown.
            Dim cases As New List(Of Tuple(Of Object, enKeyType, enKeyType)) From {
                Tuple.Create(Of Object, enKeyType, enKeyType)(g, enKeyType.Unknown, enKeyType.Item),
                Tuple.Create(Of Object, enKeyType, enKeyType)(g.ToString, enKeyType.Unknown, enKeyType.Item),
                Tuple.Create(Of Object, enKeyType, enKeyType)(g.ToString & ";" & Guid.NewGuid.ToString, enKeyType.Unknown, enKeyType.ItemList),
                Tuple.Create(Of Object, enKeyType, enKeyType)(g.ToString, enKeyType.ParentList, enKeyType.Parent),
                Tuple.Create(Of Object, enKeyType, enKeyType)("not a guid", enKeyType.Unknown, enKeyType.Unknown),
                Tuple.Create(Of Object, enKeyType, enKeyType)(g.ToString, enKeyType.Parent, enKeyType.Unknown)}

            For Each c In cases
                Using cmd As New DataObjectCommand("Fill", c.Item1, "Voce") With {.KeyType = c.Item2}
                    Using hlp As New DataObjectCommandHelper(cmd)
                        Assert.Equal(c.Item3, hlp.KeyType)
                        ' The helper writes the type it read back onto the command.
                        Assert.Equal(c.Item3, cmd.KeyType)
                        ' SingleRecord is the Guid only for Item and Parent; ItemList and Unknown
                        ' give Guid.Empty.
                        Assert.Equal(If(c.Item3 = enKeyType.Item OrElse c.Item3 = enKeyType.Parent, g, Guid.Empty), hlp.SingleRecord)
                        Assert.True(hlp.Enabled)
                    End Using
                End Using
            Next
        End Sub

        ''' <summary>
        ''' Export and import of a file: the dataset saved compressed comes back whole, and the version check
        ''' refuses a file of another product and lists the versions the database lacks.
        ''' </summary>
        <Fact>
        Public Sub ImpExp_SavesAndLoadsACompressedFile_AndChecksItsVersion()
            Dim dir = NewTempFolder("t006")
            Dim sFile = IO.Path.Combine(dir, "voci.cem")
            Dim dsOut = NewVoci("uno", "due")
            ' Two version rows of product "CEM", with versions 1.0.0 "v1" and 2.0.0 "v2".
            With dsOut.Tables.Add("fraVersione")
                .Columns.Add("ID", GetType(Integer))
                .Columns.Add("Prodotto", GetType(String))
                .Columns.Add("dtCreazione", GetType(Date))
                .Columns.Add("CI", GetType(String))
                .Columns.Add("Primario", GetType(Integer))
                .Columns.Add("Secondario", GetType(Integer))
                .Columns.Add("Revisione", GetType(Integer))
                .PrimaryKey = { .Columns("ID")}
                .Rows.Add(1, "CEM", Date.Today, "v1", 1, 0, 0)
                .Rows.Add(2, "CEM", Date.Today, "v2", 2, 0, 0)
            End With

            Using exp As New DataObjectCommandImpExp("Export", Nothing, "Voce") With {.isCompress = True}
                Assert.True(exp.SaveFile(sFile, dsOut))
            End Using

            Using imp As New DataObjectCommandImpExp("Import", Nothing, "Voce") With {.isCompress = True, .FileName = sFile}
                Assert.True(imp.LoadFile())
                Assert.Equal(2, imp.dsExternal.Tables("Voce").Rows.Count)
                ' Only "Voce" is listed, although the file also holds fraVersione.
                Assert.Equal({"Voce"}, imp.ExternalChildTables.ToArray)

                ' Clone copies the schema without rows, so this database holds only version 1.
                ' sDetails goes in as "CEM" and comes back naming the missing version as
                ' Primario.Secondario.Revisione, then CI: "2.0.0 - v2".
                Dim dsDB = dsOut.Clone
                dsDB.Tables("fraVersione").Rows.Add(1, "CEM", Date.Today, "v1", 1, 0, 0)
                Dim sDetails As String = "CEM"
                Assert.Equal(enCheckFileVersion.NextVersion, imp.CheckVersion(dsDB, sDetails))
                Assert.Contains("2.0.0 - v2", sDetails)
                Assert.Equal(2, imp.Progress.ItemCount)
            End Using

            Using imp As New DataObjectCommandImpExp("Import", Nothing, "Voce") With {.isCompress = True, .FileName = sFile}
                imp.LoadFile()
                ' Copy keeps the rows, so only the product name differs; "ADR" against the file's
                ' "CEM" makes the file incompatible.
                Dim dsDB = dsOut.Copy
                dsDB.Tables("fraVersione").Rows(0)("Prodotto") = "ADR"
                Assert.Equal(enCheckFileVersion.NotCompatibleVersion, imp.CheckVersion(dsDB, String.Empty))
                ' A refused version both aborts the operation and marks the command canceled.
                Assert.Equal(enImpExpOperationState.Aborted, imp.OperationState)
                Assert.True(imp.Canceled)
            End Using
        End Sub

    End Class

End Namespace
