' The window that picks the working company. It lists the companies of the main database that are not deleted; OK
' on a company sets ButtonClicked, AziendaGUID and AziendaCI (its name).
Imports Jallavik.Framework.App

Namespace Core

    ''' <summary>
    ''' A modal picker. Load fills the list, and OK or a double-click copies the selected company
    ''' into the public properties and closes with DialogResult.OK. Cancel leaves ButtonClicked
    ''' False, AziendaGUID as Guid.Empty and AziendaCI empty.
    ''' </summary>
    Public Class frmLogin
        Inherits Form

        ''' <summary>
        ''' Items are KeyValuePair(Of Guid, String), so "Value" shows the company name and "Key"
        ''' holds its GUID.
        ''' </summary>
        Private ReadOnly lstAziende As New ListBox With {.Dock = DockStyle.Fill, .DisplayMember = "Value", .ValueMember = "Key"}
        Private ReadOnly buOK As New Button With {.Text = "OK", .Dock = DockStyle.Right}
        Private ReadOnly buCancel As New Button With {.Text = "Annulla", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}

        Public Property ButtonClicked As Boolean = False
        Public Property AziendaGUID As Guid = Guid.Empty
        Public Property AziendaCI As String = String.Empty

        Public Sub New()
            Dim panButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30, .Padding = New Padding(4)}
            panButtons.Controls.Add(buOK)
            panButtons.Controls.Add(buCancel)
            Me.Controls.Add(lstAziende)
            Me.Controls.Add(panButtons)
            ' Enter runs buOK_Click. Escape or Annulla closes through buCancel's DialogResult with
            ' no handler.
            Me.AcceptButton = buOK
            Me.CancelButton = buCancel
            Me.StartPosition = FormStartPosition.CenterParent
            Me.Size = New Size(360, 420)
            Me.Text = BaseApp.GetString("Azienda di lavoro")
            AddHandler buOK.Click, AddressOf buOK_Click
            ' A double-click reuses the OK handler, so choosing and closing happen in one step.
            AddHandler lstAziende.DoubleClick, AddressOf buOK_Click
            AddHandler Me.Load, AddressOf frmLogin_Load
        End Sub

        Private Sub frmLogin_Load(sender As Object, e As EventArgs)
            Try
                ' The panel creates its own context, and Using disposes it. ToList reads the rows
                ' before that happens.
                Using adr As Entities.Main.adrman = CType(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).DbContextFactory.Create(), Entities.Main.adrman)
                    ' A null Stato counts as empty, so only rows marked "DEL" are dropped. The
                    ' pairs are built in memory after AsEnumerable.
                    lstAziende.DataSource = (From az In adr.Azienda
                                             Where If(az.Stato Is Nothing, String.Empty, az.Stato) <> "DEL"
                                             Order By az.NomeImpresa
                                             Select az.GUID, az.NomeImpresa).AsEnumerable().Select(Function(az) New KeyValuePair(Of Guid, String)(az.GUID, az.NomeImpresa)).ToList()
                End Using
            Catch ex As Exception
                ' On failure the list stays empty and OK does nothing.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        Private Sub buOK_Click(sender As Object, e As EventArgs)
            ' With no selection the click is ignored and the form stays open.
            If lstAziende.SelectedItem Is Nothing Then Return
            Dim kv As KeyValuePair(Of Guid, String) = CType(lstAziende.SelectedItem, KeyValuePair(Of Guid, String))
            Me.AziendaGUID = kv.Key
            Me.AziendaCI = kv.Value
            Me.ButtonClicked = True
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

    End Class

End Namespace
