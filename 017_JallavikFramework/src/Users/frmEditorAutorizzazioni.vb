' Shows a list of user authorizations in a grid and lets the user save it to, or load it from, a
' binary file. SetLista chains the list to the BindingSource bsLocale and then to the grid, and
' the property grid and text editor also read through bsLocale, so they all follow the same
' current row. If SetLista is not called before the form loads, the system user's authorization
' library is loaded instead. Each change of grid cell rebinds the side editors through
' priUpdatePro.
Imports Jallavik.Framework.Core

Namespace Jallavik.Framework.Users
Public Class frmEditorAutorizzazioni
    ' Variabili di istanza

    Private iCurrentCol As Integer = -1

    Private ListaRef As FilterBindingList(Of clAutorizzazioneUtente)

    ' --- SetLista ---
    ' Imposta la lista sottostante
    Public Sub SetLista(ByVal lisPara As FilterBindingList(Of clAutorizzazioneUtente))
        ' Imposta l'elenco
        ListaRef = lisPara

        bsLocale.DataSource = ListaRef
        grd.AutoGenerateColumns = True
        grd.DataSource = bsLocale
    End Sub

    ' --- frmEditorAutorizzazioni_Load ---
    ' Handles MyBase.Load
    Private Sub frmEditorAutorizzazioni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Carica le autorizzazioni esistenti
        If ListaRef Is Nothing Then
            ' Runs only when no list was supplied with SetLista before the form was shown.
            SetLista(clUtente.SystemUser.ListaLibreriaAutorizzazioni())
        End If

        Me.WindowState = FormWindowState.Maximized
    End Sub

    ' --- buSave_Click ---
    ' handles buSave.Click
    Private Sub buSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buSave.Click
        With comSave
            ' The starting folder is the Resources folder two levels above the executable's
            ' directory.
            .InitialDirectory = My.Application.Info.DirectoryPath & "\..\..\Resources"

            If .ShowDialog(Me) = DialogResult.OK Then
                Dim NomeFile As String = .FileName

                Using fs As New System.IO.FileStream(NomeFile, IO.FileMode.Create)
                    Dim Formattatore As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

                    ' The file holds a new list filled with the items of ListaRef, not the bound
                    ' object ListaRef itself.
                    Dim ListaSerializzabile As New FilterBindingList(Of clAutorizzazioneUtente)

                    ListaSerializzabile.AddRange(ListaRef)

                    Formattatore.Serialize(fs, ListaSerializzabile)
                    fs.Close()
                End Using
            End If
        End With
    End Sub

    ' --- buOpen_Click ---
    ' handles buOpen.Click
    Private Sub buOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOpen.Click
        With comOpen
            .InitialDirectory = My.Application.Info.DirectoryPath & "\..\..\Resources"

            If .ShowDialog(Me) = DialogResult.OK Then
                Dim NomeFile As String = .FileName

                Using fs As New System.IO.FileStream(NomeFile, IO.FileMode.Open)
                    Dim Formattatore As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

                    ' With Simple style, assembly names are resolved without their version.
                    Formattatore.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple

                    ' Type names met while reading the file are resolved through this binder.
                    Formattatore.Binder = New clAut2ToAut4DeserializationBinder

                    ' Deserialize returns Object, so the file must contain a list assignable to
                    ' FilterBindingList(Of clAutorizzazioneUtente) or the assignment fails. The
                    ' grid follows the new list through bsLocale.
                    ListaRef = Formattatore.Deserialize(fs)
                    bsLocale.DataSource = ListaRef
                    fs.Close()
                End Using
            End If
        End With
    End Sub

    ' --- priUpdatePro ---
    Private Sub priUpdatePro()
        If grd.CurrentCell IsNot Nothing Then
            Dim i As Integer = grd.CurrentCell.ColumnIndex

            pro.SelectedObject = bsLocale.Current

            ' The text box binding follows bsLocale's current row by itself, so it is rebuilt only
            ' when the column changes.
            If i <> iCurrentCol Then
                txtEditor.DataBindings.Clear()
                ' Formatting is on, values are written back on every property change, and null
                ' values show as an empty string.
                txtEditor.DataBindings.Add("Text", bsLocale, grd.Columns(i).DataPropertyName, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
                iCurrentCol = i
            End If

            panGRD.Panel2Collapsed = False
        Else
            pro.SelectedObject = Nothing
            ' The side panel is hidden whenever the grid has no current cell.
            panGRD.Panel2Collapsed = True
        End If
    End Sub

    ' --- grd_CurrentCellChanged ---
    ' Handles grd.CurrentCellChanged
    Private Sub grd_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.CurrentCellChanged
        priUpdatePro()
    End Sub

    ' --- buEndEdit_Click ---
    Private Sub buEndEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        bsLocale.EndEdit()
        ' Detaching the source empties every control bound to bsLocale.
        bsLocale.DataSource = Nothing
    End Sub
End Class
End Namespace
