' Test handlers for one form, each button exercising a separate framework feature against the
' shared dataset dsCemFU and the data-object factory. These include command-driven fills, routing
' exceptions through the event manager, binding a GUID column to a list index, a TripleDES round
' trip, XML export and import, composing message-box flags, nested progress bars on a worker
' thread, and script-to-host calls from a WebBrowser. Some handlers depend on each other's state.
' buConverti writes the text that buDeconverti reads, and the check boxes write the flags that
' buMostra parses. Button20 creates the thread that the progress window's events later start or
' abort through thrTest.
Imports System.Drawing.Printing
Imports System.IO.IsolatedStorage
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Forms.VisualStyles
Imports System.Xml
Imports System.Xml.XPath

Imports System.Security.Permissions

Imports BrightIdeasSoftware

Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Text
Imports Jallavik.Framework.Core.UnitOfMeasure
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.List

Imports Jallavik.Framework.App

Imports Jallavik.Macchine.Core.Common
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters

Partial Public Class Form1
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Runs the CountDuplicates command against Statistiche twice with one command object, reading
  ''' KeyValue and ReturnValue back after each Fill to show the result.
  ''' </summary>
  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    Try

      Dim _obj As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of cemfuDataSet) = factory.Create("Statistiche")
      Dim _cmd As New Global.Jallavik.DataObjects.Library.DataObjectCommand("CountDuplicates", Nothing, {"Statistiche"})
      _obj.Fill(dsCemFU, _cmd)
      MsgBox("" & _cmd.KeyValue.ToString & " " & _cmd.ReturnValue.ToString)

      ' Only the key changes before the second Fill, so the same command name and table list run
      ' again for one specific key.
      _cmd.KeyValue = New Guid("50d4e23e-3b79-4c56-96ec-33473fef996b")
      _obj.Fill(dsCemFU, _cmd)
      MsgBox("" & _cmd.KeyValue.ToString & " " & _cmd.ReturnValue.ToString)

    Catch ex As Exception
      ' Any failure in the factory, either Fill or building the message text ends up here as an
      ' error box instead of leaving the handler.
      System.Windows.Forms.MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

  End Sub

  ''' <summary>
  ''' Load runs before the form is first shown, so these three captions are the ones visible at
  ''' runtime.
  ''' </summary>
  Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Button7.Text = "SHARE"
    Button8.Text = "Prova pro"

    Button11.Text = "NAMEDPIPE"

  End Sub

#Region " Exception in BaseApp.ShowDataSet Function"

  ''' <summary>
  ''' Throws and catches at once so the exception goes through the event manager: Generate records
  ''' it first, then Display shows the pending events.
  ''' </summary>
  Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    Try
      Throw New Exception("Mancano 10 secondi alla fusione del nocciolo." & Environment.NewLine & _
                          "Si consiglia di evacuare la zona nel più breve tempo possibile." & Environment.NewLine & Environment.NewLine & _
                          "Per maggiori informazioni, contattare Jallavik s.r.l.")
    Catch ex As Exception
      BaseApp.Current.EventMan.Generate(ex)
      BaseApp.Current.EventMan.Display()
    End Try
  End Sub

  ''' <summary>
  ''' Throws the same exception with no Try, unlike Button4, so it leaves the click handler and
  ''' reaches whatever unhandled-exception handling the application installs.
  ''' </summary>
  Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
    Throw New Exception("Mancano 10 secondi alla fusione del nocciolo." & Environment.NewLine & _
                        "Si consiglia di evacuare la zona nel più breve tempo possibile." & Environment.NewLine & Environment.NewLine & _
                        "Per maggiori informazioni, contattare Jallavik s.r.l.")
  End Sub

#End Region

  ''' <summary>
  ''' Builds the RTF grid in code instead of the designer. Each click creates a new instance, stores
  ''' it in the same field and adds it to TabPage5, while earlier instances stay in the page's
  ''' Controls.
  ''' </summary>
  Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

    RtfDataGridView1 = New Framework.UI.RTF.rtfDataGridView

    '
    'RtfDataGridView1
    '
    RtfDataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
    RtfDataGridView1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    RtfDataGridView1.Location = New System.Drawing.Point(3, 3)
    RtfDataGridView1.Name = "RtfDataGridView1"
    RtfDataGridView1.Size = New System.Drawing.Size(619, 464)
    RtfDataGridView1.TabIndex = 0

    ' With Dock set to Fill, the Location and Size above only hold until the page lays out its
    ' children.
    TabPage5.Controls.Add(RtfDataGridView1)

  End Sub

  ''' <summary>
  ''' The share UI opens only when the helper's Init succeeds for this form; otherwise the click
  ''' does nothing, with no message.
  ''' </summary>
  Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

    Dim obj As New Win32.Classes.DataTransferManagerHelper(Me)

    If obj.Init Then
      obj.DataPackageTitle = "My title"
      obj.DataPackageDescription = "My description"
      obj.DataPackageText = "My text"
      obj.DataPackageFileName = "C:\Users\utente\Downloads\LA CECENIA E LA CRIMEA.pdf"

      obj.ShowShareUI()
    End If

  End Sub

  ''' <summary>
  ''' Column 0 shows its own value when clicked, and clicking column 1 sets the read-only state of
  ''' column 0's cell in the same row.
  ''' </summary>
  Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick


    If e.ColumnIndex = 0 Then

      If DataGridView4.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing Then

        MsgBox(DataGridView4.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString)

      End If

    ElseIf e.ColumnIndex = 1 Then

      ' Column 0 must hold check-box cells, because the implicit conversion to
      ' DataGridViewCheckBoxCell throws for any other cell type.
      Dim cell0 As DataGridViewCheckBoxCell = DataGridView4.Rows(e.RowIndex).Cells(0)
      Dim ReadOnly1 As Object = DataGridView4.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

      If ReadOnly1 IsNot Nothing Then

        ' The value is converted implicitly to Boolean, so a column 1 value of True locks the
        ' check box in column 0 of that row.
        cell0.ReadOnly = ReadOnly1

      End If

    End If

  End Sub

  Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
  End Sub

  Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    BaseApp.ShowDataSet()
  End Sub

  ''' <summary>
  ''' Binds grdProgettoPadre's SelectedIndex to the GUIDP_Progetto column of BindingSource3. Format
  ''' and Parse translate between the GUID stored in the data and a row position in BindingSource2.
  ''' </summary>
  Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Dim LV As New TypedObjectListView(Of DataRowView)(grdProgettoPadre)

    bnd1 = New Binding("Text", BindingSource3, "CI", False, DataSourceUpdateMode.Never)
    ' Because of OnPropertyChanged, selecting a row writes the parsed GUID back at once, not on
    ' validation.
    bnd2 = New Binding("SelectedIndex", BindingSource3, "GUIDP_Progetto", True, DataSourceUpdateMode.OnPropertyChanged)
    AddHandler bnd2.BindingComplete, AddressOf proBindingCompleteCTRL
    AddHandler bnd2.Format, AddressOf proFormatCTRL
    AddHandler bnd2.Parse, AddressOf proParseCTRL
    grdProgettoPadre.DataBindings.Add(bnd2)

    grdProgettoPadre.OwnerDraw = True
    ' OwnerDraw must be on for the radio-button renderer on the first column to be used.
    grdProgettoPadre.AllColumns(0).Renderer = New RadioButtonCellRenderer

  End Sub

  ''' <summary>
  ''' If a conversion fails during binding, the selection is cleared so the grid does not keep a row
  ''' that no longer matches the data.
  ''' </summary>
  Protected Overridable Sub proBindingCompleteCTRL(ByVal sender As Object, ByVal e As BindingCompleteEventArgs)
    If e.BindingCompleteState = BindingCompleteState.Exception Then
      grdProgettoPadre.SelectedIndex = -1
    End If
  End Sub

  ''' <summary>
  ''' Converts data to control: the GUID is looked up in BindingSource2's GUID column, and Find
  ''' gives -1 when no row matches. For example, a GUID held by the fourth item gives SelectedIndex
  ''' 3, and a null value gives -1.
  ''' </summary>
  Protected Overridable Sub proFormatCTRL(ByVal sender As Object, ByVal e As ConvertEventArgs)
    If e.Value IsNot Nothing Then

      e.Value = BindingSource2.Find("GUID", e.Value)

    Else
      e.Value = -1
    End If
  End Sub

  ''' <summary>
  ''' Converts control to data: a position of 0 or more becomes the GUID of that BindingSource2
  ''' item, and a negative one becomes DBNull. Non-Integer values pass through unchanged.
  ''' </summary>
  Protected Overridable Sub proParseCTRL(ByVal sender As Object, ByVal e As ConvertEventArgs)

    If TypeOf e.Value Is Integer Then
      Dim value1 As Integer = e.Value
      If value1 >= 0 Then

        ' For example, a value1 of 2 reads the third item of BindingSource2 and stores its GUID
        ' column in the bound field.
        Dim _row As DataRowView = BindingSource2(value1)
        e.Value = CType(_row("GUID"), Guid)

      Else
        e.Value = DBNull.Value
      End If

    End If

  End Sub

  ''' <summary>
  ''' Reads the GUID column of a row. Returning Nothing from a function typed Guid yields
  ''' Guid.Empty, not a null reference.
  ''' </summary>
  Function TEST1(ByVal x As DataRowView) As Guid
    Dim _obj = x("GUID")
    If _obj Is Nothing Then
      Return Nothing
    Else
      Return CType(_obj, Guid)
    End If
  End Function

  ''' <summary>
  ''' newGuid must be convertible to Guid, or the CType conversion throws before the row is touched.
  ''' </summary>
  Sub TEST2(ByVal x As DataRowView, ByVal newGuid As Object)
    x("GUID") = CType(newGuid, Guid)
  End Sub

  Private Sub grdMacchine_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' The grid's index is used directly as a row index into the Macchina table. This holds only
    ' while the grid lists that table's rows in the same order.
    If (grdMacchine.SelectedIndex >= 0) Then

      row = dsCemFU.Macchina(grdMacchine.SelectedIndex)
      ' Rebinding BindingSource3 to the chosen row makes every binding on it, including the
      ' SelectedIndex binding from Button10, follow the new row.
      BindingSource3.DataSource = row

    End If


  End Sub

  ''' <summary>
  ''' Draws a checked radio button for the grid's selected object and an unchecked one for any other
  ''' row, at the origin of g, and returns True whatever the row.
  ''' </summary>
  Private Function priTestDraw(ByVal e As EventArgs, ByVal g As Graphics, ByVal r As Rectangle, ByVal rowObject As Object) As Boolean

    Dim buttonState As RadioButtonState

    If rowObject Is grdProgettoPadre.SelectedObject Then
      buttonState = RadioButtonState.CheckedNormal
    Else
      buttonState = RadioButtonState.UncheckedNormal
    End If
    RadioButtonRenderer.DrawRadioButton(g, New Point(0, 0), buttonState)

    Return True

  End Function

  ''' <summary>
  ''' In DEBUG builds it first asks for the executable to launch, offering the current sLaunchFile
  ''' as the default.
  ''' </summary>
  Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

#If DEBUG = True Then
    sLaunchFile = InputBox("Inserisci il file eseguibile da far avviare:", "Named Pipes", sLaunchFile)
#End If

    ' The ProcessExit handler is registered before the close request so it is in place when the
    ' process ends. Each click adds another registration.
    AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf ProcessExit

    BaseApp.Current.MustClose(False, True)

  End Sub

  Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    grdCheck.ColumnCheckVisible = True
    ' The data source is bound only when the saved layout loads, so a missing layout leaves the
    ' grid with the check column and no rows.
    If grdCheck.LoadLayout("MAC.PRO.DOM") Then
      grdCheck.SetDataSource(BaseApp.Current.LocaleDataSet, "MacchinaDomanda01")
    End If
  End Sub

  ''' <summary>
  ''' Encrypts txtTesto with the key text and a GUID used as the IV. An empty IV box gets a new GUID
  ''' written back into it, so a later decryption can reuse it.
  ''' </summary>
  Private Sub buConverti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Dim key As String = txtKey.Text

    If txtIV.Text = "" Then
      txtIV.Text = Guid.NewGuid.ToString
    End If

    ' Non-empty IV text that is not a valid GUID makes the Guid constructor throw a
    ' FormatException.
    Dim enc As New Framework.Core.clTripleDES(key, New Guid(txtIV.Text))

    ' The ciphertext goes to txtConvertiOut, which is exactly where buDeconverti reads from.
    txtConvertiOut.Text = enc.Encrypt(txtTesto.Text)

  End Sub

  ''' <summary>
  ''' Decrypts txtConvertiOut, so it needs the same key and IV text used to encrypt. If the IV box
  ''' is empty here, a fresh GUID is made, which differs from any IV used earlier.
  ''' </summary>
  Private Sub buDeconverti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Dim key As String = txtKey.Text

    If txtIV.Text = "" Then
      txtIV.Text = Guid.NewGuid.ToString
    End If

    Dim enc As New Framework.Core.clTripleDES(key, New Guid(txtIV.Text))

    txtDeconvertiOut.Text = enc.Decrypt(txtConvertiOut.Text)

  End Sub

  ''' <summary>
  ''' Fills Norma, Requisito and Statistiche for the key GlobalGUID returns, then saves the whole of
  ''' dsCemFU as XML. Tables filled by other handlers are written too.
  ''' </summary>
  Private Sub buEsporta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Dim _obj As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet) = factory.Create("Norma")
    Dim _cmd As New Global.Jallavik.DataObjects.Library.DataObjectCommand("GetNorma", BaseApp.Current.GlobalGUID("98/37/CE"), {"Norma", "Requisito", "Statistiche"})
    _obj.Fill(dsCemFU, _cmd)

    Dim doc As New XmlDataDocument(dsCemFU)

    ' The file goes in the root of drive C with a name from TempFiles.GetDefaultFileName, so each
    ' export makes a new file.
    Dim sFile As String = "C:\" & TempFiles.GetDefaultFileName("CEM", "XML")
    doc.Save(sFile)

  End Sub

  ''' <summary>
  ''' Loads a fixed XML file into an XmlDataDocument built over dsCemFU, so the loaded data lands in
  ''' the dataset's tables.
  ''' </summary>
  Private Sub buImporta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Dim _def As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet) = factory.Create("Norma")
    Dim _defcmd As New Global.Jallavik.DataObjects.Library.DataObjectCommand("GetNorma", BaseApp.Current.GlobalGUID("98/37/CE"), {"Norma", "Requisito", "Statistiche"})


    Dim doc As New XmlDataDocument(dsCemFU)

    Dim sFile As String = "C:\CEM-20090310-103000-400.XML"
    doc.Load(sFile)

  End Sub

  ''' <summary>The tree model Button13 builds once and the tree shows.</summary>
  Private tree As Core.UI.Tree.Models.BaseTreeModel

  ''' <summary>
  ''' Fills Azienda and Statistiche, then gives TV the tree model. The model is created on the first
  ''' click only, and later clicks reuse the same instance.
  ''' </summary>
  Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Dim _obj As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet) = factory.Create("Azienda")
    Dim _cmd As New Global.Jallavik.DataObjects.Library.DataObjectCommand("GetAziende", Nothing, {"Azienda", "Statistiche"})
    _obj.Fill(dsCemFU, _cmd)

    If (tree Is Nothing) Then
      tree = New Core.UI.Tree.Models.BaseTreeModel("Societa")
    End If

    TV.Model = tree

  End Sub

  Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' Expansion applies to whatever model TV holds, so it shows nothing new before Button13 has
    ' run.
    TV.ExpandAll()

  End Sub

  Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' Fills Azienda straight through the typed table adapter instead of the factory, and the Using
    ' block disposes the adapter afterwards.
    Using adp As New cemfuDataSetTableAdapters.AziendaTableAdapter
      Dim a As Integer = adp.Fill(dsCemFU.Azienda)
    End Using

  End Sub

  ''' <summary>
  ''' Fills Azienda, Progetto and Statistiche with per-table load settings while constraints are
  ''' enforced, then walks the Azienda rows and commits all changes in the dataset.
  ''' </summary>
  Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Dim _obj As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet) = factory.Create("Azienda")
    Dim _cmd As New Global.Jallavik.DataObjects.Library.DataObjectCommand("GetAziende", Nothing, {"Azienda", "Progetto", "Statistiche"})


    dsCemFU.EnforceConstraints = True

    ' Under this key existing rows are kept and incoming rows merged with Upsert, which overwrites
    ' current values and leaves original versions alone. Statistiche is set to be cleared before
    ' its fill.
    _cmd.LoadParameters("").ClearBeforeFill = False
    _cmd.LoadParameters("").FillLoadOption = LoadOption.Upsert

    _cmd.LoadParameters("Statistiche").ClearBeforeFill = True
    _cmd.LoadParameters("Statistiche").FillLoadOption = LoadOption.Upsert

    _obj.Fill(dsCemFU, _cmd)

    With dsCemFU.Azienda

      ' For example, with TableName Azienda the relation name is FK_Azienda_Statistiche.
      Dim tbName As String = "FK_" & .TableName & "_Statistiche"

      ' The sorted walk happens only when Azienda has at least one current row.
      If .Select("", "", DataViewRowState.CurrentRows).Length > 0 Then

        ' The state filter includes Deleted rows, which a plain Select leaves out, and sorts by
        ' RagioneSociale. The array is a snapshot, so changing row states inside the loop does not
        ' disturb it.
        Dim rows() As DataRow = .Select("", " RagioneSociale ASC ", DataViewRowState.Unchanged Or DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent)

        For Each r As DataRow In rows

          If r.RowState <> DataRowState.Deleted Then
            If .ParentRelations.Contains(tbName) Then
              Dim rs() As DataRow = r.GetParentRows(tbName)

              For Each r2 As DataRow In rs
              Next

            End If
          Else
            ' A deleted row is first restored to its earlier state by RejectChanges, then marked
            ' Deleted again.
            r.RejectChanges()
            r.Delete()
          End If

        Next

      End If

    End With

    ' Constraints are switched off before AcceptChanges, which removes Deleted rows and marks
    ' every remaining row Unchanged. They stay off for later handlers.
    dsCemFU.EnforceConstraints = False
    dsCemFU.AcceptChanges()

  End Sub

#Region "EVENT SYSTEM"

  ''' <summary>
  ''' Raises coded event 301 with one argument and shows it through deleError, then routes a thrown
  ''' exception through the same Generate and Display pair.
  ''' </summary>
  Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Try
      BaseApp.Current.EventMan.Generate(301, {"TEST"})
      BaseApp.Current.EventMan.Display(deleError)

      Throw New Exception("Mancano 10 secondi alla fusione del nocciolo." & Environment.NewLine & _
                          "Si consiglia di evacuare la zona nel più breve tempo possibile." & Environment.NewLine & Environment.NewLine & _
                          "Per maggiori informazioni, contattare Jallavik s.r.l.")
    Catch ex As Exception
      BaseApp.Current.EventMan.Generate(ex)
      BaseApp.Current.EventMan.Display(deleError)
    End Try

  End Sub

  ''' <summary>
  ''' Matches a callback taking the event id and the pressed button, and reports both in a message
  ''' box.
  ''' </summary>
  Private Sub EventDisplayAsyncronous(ByVal iIDRif As Integer, ByVal iRisp As enMsgBoxResult)
    MsgBox("Per l'errore " & iIDRif & " e' stato premuto il tasto " & iRisp.ToString)
  End Sub

  Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' Shows the local report data source of the typed CEMApp instance in the dataset viewer.
    BaseApp.ShowDataSet(BaseApp(Of Jallavik.Macchine.App.CEMApp).Current.LocalReportDataSource, True, False)

  End Sub

  Private Sub cheMSG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cheOkOnly.CheckedChanged, _
                                                                                                        cheOkCancel.CheckedChanged, _
                                                                                                        cheAbortRetryIgnore.CheckedChanged, _
                                                                                                        cheYesNoCancel.CheckedChanged, _
                                                                                                        cheYesNo.CheckedChanged, _
                                                                                                        cheRetryCancel.CheckedChanged, _
                                                                                                        cheCritical.CheckedChanged, _
                                                                                                        cheQuestion.CheckedChanged, _
                                                                                                        cheDefaultButton1.CheckedChanged, _
                                                                                                        cheApplicationModal.CheckedChanged


    ' Each checked box adds its Tag as a bit flag, combined by Or. For example, two checked boxes
    ' with Tags 4 and 32 give 36. IIf evaluates both branches, so every box's Tag must convert to
    ' Integer even when unchecked.
    Dim out As Integer = IIf(cheApplicationModal.Checked, CInt(cheApplicationModal.Tag), 0) Or _
                         IIf(cheYesNoCancel.Checked, CInt(cheYesNoCancel.Tag), 0) Or _
                         IIf(cheYesNo.Checked, CInt(cheYesNo.Tag), 0) Or _
                         IIf(cheSystemModal.Checked, CInt(cheSystemModal.Tag), 0) Or _
                         IIf(cheRetryCancel.Checked, CInt(cheRetryCancel.Tag), 0) Or _
                         IIf(cheQuestion.Checked, CInt(cheQuestion.Tag), 0) Or _
                         IIf(cheOkOnly.Checked, CInt(cheOkOnly.Tag), 0) Or _
                         IIf(cheOkCancel.Checked, CInt(cheOkCancel.Tag), 0) Or _
                         IIf(cheMsgBoxSetForeground.Checked, CInt(cheMsgBoxSetForeground.Tag), 0) Or _
                         IIf(cheMsgBoxRTLReading.Checked, CInt(cheMsgBoxRTLReading.Tag), 0) Or _
                         IIf(cheMsgBoxRight.Checked, CInt(cheMsgBoxRight.Tag), 0) Or _
                         IIf(cheMsgBoxHelp.Checked, CInt(cheMsgBoxHelp.Tag), 0) Or _
                         IIf(cheInformation.Checked, CInt(cheInformation.Tag), 0) Or _
                         IIf(cheFatalException.Checked, CInt(cheFatalException.Tag), 0) Or _
                         IIf(cheExclamation.Checked, CInt(cheExclamation.Tag), 0) Or _
                         IIf(cheDefaultButton3.Checked, CInt(cheDefaultButton3.Tag), 0) Or _
                         IIf(cheDefaultButton2.Checked, CInt(cheDefaultButton2.Tag), 0) Or _
                         IIf(cheDefaultButton1.Checked, CInt(cheDefaultButton1.Tag), 0) Or _
                         IIf(cheCritical.Checked, CInt(cheCritical.Tag), 0) Or _
                         IIf(cheAbortRetryIgnore.Checked, CInt(cheAbortRetryIgnore.Tag), 0)

    ' The Integer is converted implicitly to text, and buMostra parses it back with CInt.
    txtButtons.Text = out

  End Sub

  Private Sub buMostra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buMostra.Click

    Dim frm As New frmMsgBox

    ' Properties are set through ThreadSafeCalls by name, so each name must match a property of
    ' frmMsgBox.
    BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frm, frm, "TitlePrompt", txtTitlePrompt.Text)
    BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frm, frm, "TitleWIN", txtTitleWIN.Text)
    ' CInt throws if txtButtons is empty or not numeric, for example before any box has changed.
    BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frm, frm, "Buttons", CInt(txtButtons.Text))
    BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frm, frm, "Prompt", txtPrompt.Text)

    ' The DialogResult converts to MsgBoxResult because both enums use the same numbers for OK,
    ' Cancel, Abort, Retry, Ignore, Yes and No.
    Dim out As MsgBoxResult = frm.ShowDialog

    MsgBox("E' stato premuto il tasto " & out.ToString)

  End Sub

#End Region

#Region " TRANSACTION "

  Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click

    Dim frm As New Framework.Users.frmEditorAutorizzazioni
    frm.Show()

  End Sub

  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    ' On each tick the caption is refreshed with TimeSpanDS's text for dtTest.
    Button20.Text = Framework.Core.Time.TimeUtils.TimeSpanDS(dtTest)

  End Sub

  ''' <summary>
  ''' Builds a worker thread driving three nested progress bars, but does not start it. The thread
  ''' is stored in thrTest, and the window's StartingAsyncOperation starts it. ShowDialog blocks
  ''' until the window closes, and then both handlers are removed.
  ''' </summary>
  Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click

    Dim thr As New Thread(
        Sub()

          ' MAX is both each bar's maximum and each loop's bound. The loops run 0 To MAX, so every
          ' bar gets 51 steps for a maximum of 50, and the innermost call runs 51 × 51 × 51 =
          ' 132651 times.
          Dim MAX As Integer = 50   ' 50

          Dim guid0 As Guid = BaseApp.Current.GlobalLogger.PushProgressBar("TEST", MAX, "Ciclo b")

          ' With Byte loop counters, MAX can be at most 254, because a bound of 255 overflows on
          ' the last increment.
          For i As Byte = 0 To MAX

            Dim guid1 As Guid = BaseApp.Current.GlobalLogger.PushProgressBar("TEST", MAX, "Ciclo i1")

            For j As Byte = 0 To MAX

              Dim guid2 As Guid = BaseApp.Current.GlobalLogger.PushProgressBar("TEST", MAX, "Ciclo i2")

              For k As Byte = 0 To MAX

                BaseApp.Current.GlobalLogger.LogProgressBar(guid2, "b3", 1)

              Next

              ' The inner bar is popped before its parent advances, so Push and Pop stay nested
              ' like a stack.
              BaseApp.Current.GlobalLogger.PopProgressBar(guid2)

              BaseApp.Current.GlobalLogger.LogProgressBar(guid1, "b2", 1)

            Next

            BaseApp.Current.GlobalLogger.PopProgressBar(guid1)

            BaseApp.Current.GlobalLogger.LogProgressBar(guid0, "b1", 1)

          Next

          BaseApp.Current.GlobalLogger.PopProgressBar(guid0)

          Exit Sub

        End Sub)

    thrTest = thr
    Dim pb As New Framework.UI.frmGenericProgressLog("TEST")
    AddHandler pb.StartingAsyncOperation, AddressOf objPB_StartingAsyncOperation
    AddHandler pb.AbortingAsyncOperation, AddressOf objPB_AbortingAsyncOperation
    pb.ShowDialog()
    RemoveHandler pb.StartingAsyncOperation, AddressOf objPB_StartingAsyncOperation
    RemoveHandler pb.AbortingAsyncOperation, AddressOf objPB_AbortingAsyncOperation

  End Sub

  ''' <summary>The progress test's worker thread, which the progress window starts and aborts.</summary>
  Private thrTest As Thread

  ''' <summary>The progress window opens: the test thread starts filling its bars.</summary>
  Private Sub objPB_StartingAsyncOperation(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    ' Only an Unstarted thread is started, so a repeated Starting event cannot restart it. As a
    ' background thread, it does not keep the process alive.
    If thrTest IsNot Nothing AndAlso thrTest.ThreadState = ThreadState.Unstarted Then
      thrTest.IsBackground = True
      thrTest.Start()
    End If
  End Sub

  ''' <summary>The user stops the progress window: the test thread is ended.</summary>
  Private Sub objPB_AbortingAsyncOperation(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    ' IsAlive is checked so that Abort is called only on a thread that has started and not yet
    ' finished.
    If thrTest IsNot Nothing AndAlso thrTest.IsAlive Then thrTest.Abort()
  End Sub

  Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click

    Dim wb As WebBrowser = webSearch
    ' Turning off drop, the context menu and shortcuts keeps the control showing only the page
    ' assigned below.
    wb.AllowWebBrowserDrop = False
    wb.IsWebBrowserContextMenuEnabled = False
    wb.WebBrowserShortcutsEnabled = False

    ' The button's window.external.Test call reaches this form's public Test method, and
    ' WebBrowser requires the scripting object to be COM-visible.
    wb.ObjectForScripting = Me
    wb.DocumentText = _
      "<html><head><script>" & _
      "function test(message) { alert(message); }" & _
      "</script></head><body>" & _
      "<button onclick=""window.external.Test('called from " & _
      "script code')"" > " & _
      "call client code from script code</button>" & _
      "</body></html>"


  End Sub

  ''' <summary>
  ''' Public so that page script can call it through window.external.
  ''' </summary>
  Public Sub Test(ByVal message As String)
    MessageBox.Show(message, "client code")
  End Sub

  Public Function TEST2() As String
    ' A parameterless overload of TEST2 that returns fixed text plus the current date and time.
    Return "prova! " & Now.ToString
  End Function

#End Region

  Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
    ' Calls the dataset viewer with Nothing as its first argument.
    BaseApp.ShowDataSet(Nothing, True)
  End Sub

  Private Sub buEnsure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buEnsure.Click

  End Sub

  Private Sub buINIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buINIT.Click

    ' The combo lists pt's pane nodes and shows each node's Text property.
    comSelPro.ComboBox.DataSource = pt.PaneNodes
    comSelPro.ComboBox.DisplayMember = "Text"

  End Sub

  Private Sub comSelPro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comSelPro.SelectedIndexChanged

    ' SelectedItem can be Nothing, for example while the data source changes, so only a real item
    ' is passed to pt.
    If comSelPro.SelectedItem IsNot Nothing Then
      pt.SelectedPaneNode = comSelPro.SelectedItem
    End If

  End Sub

  Private Sub Button26_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button26.Click
    ' Shows whatever BaseApp.GetString returns for this key.
    MsgBox(BaseApp.GetString("Stringa di prova"))
  End Sub

  Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click

    If tree IsNot Nothing Then

    End If

  End Sub

End Class
