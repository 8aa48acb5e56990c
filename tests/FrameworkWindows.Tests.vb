' These tests open framework windows through the same calls the programs use and check what each
' window shows and how it is laid out. Each test first starts the framework test application with
' StartedApp. For a modal window, WhileOpen or AnswerFileWindow must start a timer before the
' blocking call that shows it. The timer's tick runs inside that modal loop, acts on the window
' and presses one of its buttons, which ends the loop. AssertReadable walks every shown control
' through AllControls and ShownIn.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI.Data.Sql
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' 017 and 010: the framework's windows open readable, laid out by their .resx: opened by the code that the programs
    ''' use, every control shown holds its text and lies inside its parent and the window.
    ''' </summary>
    Public Class FrameworkWindowsTests

        ''' <summary>
        ''' Runs check on the first open window of type TForm while a modal loop runs (a timer fires inside it), then
        ''' closes that window with its button named closeWith. Returns the failure the check raised, if any.
        ''' </summary>
        Private Shared Function WhileOpen(Of TForm As Form)(check As Action(Of TForm), closeWith As String) As Func(Of Exception)
            ' The tick handler and the returned function share these locals: the handler sets them
            ' and the function reads them once the modal call has returned.
            Dim failure As Exception = Nothing
            Dim seen As Boolean = False
            ' A Windows Forms timer ticks through the thread's message loop, so it still fires
            ' while a modal window's own loop blocks the caller.
            Dim tm As New Timer With {.Interval = 300}
            AddHandler tm.Tick, Sub()
                                    ' Only a visible window counts; one not yet shown is picked up
                                    ' by a later tick 300 ms on.
                                    Dim frm As TForm = Application.OpenForms.OfType(Of TForm)().FirstOrDefault(Function(f) f.Visible)
                                    If frm Is Nothing Then Return
                                    ' Stopping first keeps a slow check or the click from running
                                    ' the handler again on the same window.
                                    tm.Stop()
                                    seen = True
                                    ' The exception is caught so that the close button is still
                                    ' pressed and the blocked caller resumes; the test rethrows it
                                    ' afterwards.
                                    Try
                                        check(frm)
                                    Catch ex As Exception
                                        failure = ex
                                    End Try
                                    DirectCast(frm.Controls.Find(closeWith, True)(0), Button).PerformClick()
                                End Sub
            tm.Start()
            ' This function must be called after the blocking call returns. If no window of TForm
            ' was ever seen, it returns an exception naming the type, so the test fails instead of
            ' passing silently.
            Return Function()
                       tm.Stop()
                       tm.Dispose()
                       Return If(seen, failure, New Exception(GetType(TForm).Name & " did not open"))
                   End Function
        End Function

        ''' <summary>Every control shown has a size, lies inside its parent's client area, and its text fits it.</summary>
        Private Shared Sub AssertReadable(frm As Form)
            ' Controls nested in panels are checked against their own parent's client area, not
            ' the form's.
            For Each ctl As Control In AllControls(frm)
                ' A control is skipped when it, or any container between it and the form, is
                ' hidden.
                If Not ShownIn(ctl, frm) Then Continue For
                Dim r As Rectangle = ctl.Bounds
                Dim p As Size = ctl.Parent.ClientSize
                Assert.True(r.Width > 0 AndAlso r.Height > 0, ctl.Name & " has no size")
                ' Bounds are in the parent's client coordinates: a control at Left 10 and 100
                ' wide, in a parent 105 wide, has Right 110 and fails.
                Assert.True(r.Left >= 0 AndAlso r.Top >= 0 AndAlso r.Right <= p.Width AndAlso r.Bottom <= p.Height,
                            String.Format("{0} {1} lies outside {2} {3}", ctl.Name, r, ctl.Parent.Name, p))
                If (TypeOf ctl Is Label OrElse TypeOf ctl Is ButtonBase) AndAlso Not String.IsNullOrEmpty(ctl.Text) Then
                    ' With the width fixed at the control's client width and no height limit, the
                    ' measure gives the height of the wrapped text; text needing 39 px fails a 30
                    ' px label, since 39 > 30 + 4.
                    Dim need As Size = TextRenderer.MeasureText(ctl.Text, ctl.Font, New Size(ctl.ClientSize.Width, Integer.MaxValue), TextFormatFlags.WordBreak)
                    Assert.True(need.Height <= ctl.ClientSize.Height + 4, String.Format("{0}: its text '{1}' needs {2}, has {3}", ctl.Name, ctl.Text, need, ctl.ClientSize))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Pre-order: each child comes first, then all of its descendants, then the next sibling.
        ''' </summary>
        Private Shared Iterator Function AllControls(c As Control) As IEnumerable(Of Control)
            For Each x As Control In c.Controls
                Yield x
                For Each y As Control In AllControls(x)
                    Yield y
                Next
            Next
        End Function

        Private Shared Function ShownIn(ctl As Control, frm As Form) As Boolean
            Dim x As Control = ctl
            ' The form's own Visible is never tested; the walk stops when it reaches the form.
            Do While x IsNot frm
                If Not x.Visible Then Return False
                x = x.Parent
            Loop
            Return True
        End Function

        ''' <summary>
        ''' The test application is made current and started with no arguments, so its EventMan,
        ''' ConnectionMan and MyProxy are ready for the test.
        ''' </summary>
        Private Shared Function StartedApp() As BaseApp
            Dim app As BaseApp = BaseApp.Current(GetType(FrameworkTestApp))
            app.Start(New String() {})
            Return app
        End Function

        <Fact>
        Public Sub MessageWindowShowsTheWholePromptAndItsButton()
            Dim app As BaseApp = StartedApp()
            Dim sPrompt As String = "Impossibile aprire l'archivio delle macchine: il file indicato non esiste oppure non è leggibile. Controllare il percorso e riprovare."
            Dim shown As String = Nothing
            ' This is set up before Display, which blocks in the message window's modal loop until
            ' the timer clicks buButton0.
            Dim done As Func(Of Exception) = WhileOpen(Of frmMsgBox)(
                Sub(frm)
                    shown = frm.Controls.Find("labPrompt", True)(0).Text
                    Assert.False(String.IsNullOrEmpty(frm.Controls.Find("labTitle", True)(0).Text))
                    Dim buOk As Control = frm.Controls.Find("buButton0", True)(0)
                    Assert.Equal(BaseApp.GetString("OK"), buOk.Text)
                    Assert.True(buOk.Visible)
                    AssertReadable(frm)
                End Sub, "buButton0")

            app.EventMan.Generate(sPrompt, New Exception("Prova"))
            app.EventMan.Display()

            ' A failed check inside the timer is rethrown here, on the test's own path.
            Dim failure As Exception = done()
            If failure IsNot Nothing Then Throw failure
            ' The whole long prompt must reach the label uncut, inside whatever else the label
            ' holds.
            Assert.Contains(sPrompt, shown)
        End Sub

        <Fact>
        Public Sub ConnectionWindowShowsItsFieldsAndButtons()
            Dim app As BaseApp = StartedApp()
            Dim cm As clConnectionManager = app.ConnectionMan("FwWindowsConnect")
            cm.DatabaseType = enDBMSTypes.SQLClient
            cm.MyConnection.ConnectionString = "Data Source=127.0.0.1,1;Initial Catalog=prova;User ID=utente;Password=segreta"
            Dim done As Func(Of Exception) = WhileOpen(Of frmConnect)(
                Sub(frm)
                    For Each sName As String In {"labServer", "labUtente", "labPassword", "buOk", "buCancel", "buAva"}
                        Assert.False(String.IsNullOrEmpty(frm.Controls.Find(sName, True)(0).Text), sName & " has no text")
                    Next
                    Assert.Equal("127.0.0.1,1", frm.Controls.Find("txtServer", True)(0).Text)
                    Assert.Equal("utente", frm.Controls.Find("txtUtente", True)(0).Text)
                    AssertReadable(frm)
                End Sub, "buCancel")

            ' This blocks in the connection window until the timer presses buCancel, so the result
            ' must be Cancel.
            Dim res As DialogResult = cm.LoadFromWindow(frmConnect.GetDelegateFactory(), True)

            Dim failure As Exception = done()
            If failure IsNot Nothing Then Throw failure
            Assert.Equal(DialogResult.Cancel, res)
        End Sub

        ''' <summary>The proxy window opened and filled as a user does, then its OK button pressed.</summary>
        Private Shared Function ProxyWindowOk(sAddress As String, sPort As String) As DialogResult
            ' Show rather than ShowDialog lets the code go on and fill the fields directly, with
            ' no timer.
            Using frm As New frmProxySettings()
                frm.Show()
                ' With the custom proxy option chosen, the address and port typed below are the
                ' values that get saved.
                DirectCast(frm.Controls.Find("opiCustomProxy", True)(0), RadioButton).Checked = True
                frm.Controls.Find("txtAddress", True)(0).Text = sAddress
                frm.Controls.Find("txtPort", True)(0).Text = sPort
                DirectCast(frm.Controls.Find("buOk", True)(0), Button).PerformClick()
                Return frm.DialogResult
            End Using
        End Function

        <Fact>
        Public Sub ProxyAddressTypedWithSpacesIsSaved()
            Dim app As BaseApp = StartedApp()

            ' The address is typed with leading and trailing spaces, but the saved URI holds the
            ' host without them, followed by port 3128.
            Assert.Equal(DialogResult.OK, ProxyWindowOk("  proxy.example  ", "3128"))

            Assert.False(app.MyProxy.UseDefaultWindowsProxy)
            Assert.Equal("http://proxy.example:3128/", app.MyProxy.ProxyAddress.ToString())
        End Sub

        <Fact>
        Public Sub ProxyPortOutOfRangeKeepsTheWindowOpenAndTheProxyUnchanged()
            Dim app As BaseApp = StartedApp()
            ' Default proxy on and the current address recorded: a rejected save must leave both
            ' as they are.
            app.MyProxy.UseDefaultWindowsProxy = True
            Dim uAddress As Uri = app.MyProxy.ProxyAddress

            ' 70000 is above 65535, the highest TCP port, so OK must not be the result.
            Assert.NotEqual(DialogResult.OK, ProxyWindowOk("proxy.example", "70000"))

            Assert.True(app.MyProxy.UseDefaultWindowsProxy)
            ' Same, not Equal: the very same Uri object must still be held.
            Assert.Same(uAddress, app.MyProxy.ProxyAddress)
        End Sub

        ''' <summary>Answers the next file window: its first type, the file sFile, then its button sButton.</summary>
        Private Shared Function AnswerFileWindow(sFile As String, sButton As String) As Timer
            ' Any visible modal form is taken, since the file window's type is not named here; the
            ' returned timer is disposed by the caller's Using once the blocking call ends.
            Dim tm As New Timer With {.Interval = 300}
            AddHandler tm.Tick, Sub()
                                    Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.Modal)
                                    If dlg Is Nothing Then Return
                                    tm.Stop()
                                    AllControls(dlg).OfType(Of ComboBox)().First(Function(c) c.Visible AndAlso c.DropDownStyle = ComboBoxStyle.DropDownList).SelectedIndex = 0
                                    AllControls(dlg).OfType(Of ComboBox)().First(Function(c) c.Visible AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                                    ' Mnemonic markers are removed before comparing, so a button
                                    ' text "&Save" matches "Save".
                                    AllControls(dlg).OfType(Of Button)().First(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = sButton).PerformClick()
                                End Sub
            tm.Start()
            Return tm
        End Function

        ''' <summary>The resource editor saves its dataset in its first file type (compressed) and opens it again.</summary>
        <Fact>
        Public Sub ResourceEditorSavedCompressedReopensWithItsColumnTypes()
            StartedApp()
            Dim sFile As String = IO.Path.Combine(TestSupport.NewTempFolder("editorrisorse"), "risorse.xml")
            Dim ds As New DataSet("Risorse")
            ' An Integer column holding 7 shows whether the reopened file keeps the column type
            ' rather than reading the value back as text.
            ds.Tables.Add("Voci").Columns.Add("Quantita", GetType(Integer))
            ds.Tables("Voci").Rows.Add(7)
            Using frm As New Jallavik.Framework.UI.frmEditorRisorse()
                frm.Show()
                frm.DataSource = ds
                frm.ReadOnly = False

                ' The timer must be running before Save, which blocks in the file window.
                Using AnswerFileWindow(sFile, "Save")
                    Assert.True(frm.Save())
                End Using
                Using AnswerFileWindow(sFile, "Open")
                    Assert.True(frm.Open())
                End Using

                ' Open put a newly loaded dataset in place of ds, so the checks below read the
                ' file's contents, not the original object.
                Assert.NotSame(ds, frm.DataSource)
                Assert.Equal(GetType(Integer), frm.DataSource.Tables("Voci").Columns("Quantita").DataType)
                Assert.Equal(7, frm.DataSource.Tables("Voci").Rows(0)("Quantita"))
            End Using
        End Sub

    End Class

End Namespace
