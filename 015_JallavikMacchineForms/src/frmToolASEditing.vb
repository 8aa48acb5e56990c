' Edits the dtScheda, Firma and Mansione fields of a selected docFTASScheda row through a date
' picker and two text boxes. Each change is written straight into the row, and eSpecialEditing is
' raised after it. Assigning SelectedScheda calls proRefreshDatiScheda, which fills the controls
' while Tag holds "!". Every change handler checks that marker, so the filling of the controls is
' not written back into the row. The three default buttons only set a control; the control's own
' change handler then stores the value.
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core

Public Class frmToolASEditing

#Region " Members declarations "
    Private cusdtDoc As Framework.UI.ucCustomPaintTextBox

    Private rowSelectedScheda As Datasets.cemfuDataSet.docFTASSchedaRow = Nothing
#End Region

#Region " Delegate "

    ''' <summary>
    ''' Raised after each user edit has been written into SelectedScheda.
    ''' </summary>
    Public Delegate Sub eSpecialEditingEventHandler()
    Public Event eSpecialEditing As eSpecialEditingEventHandler

#End Region
#Region " Properties "
    ''' <summary>
    ''' Assigning a row, or Nothing, reloads the controls at once.
    ''' </summary>
    Public Property SelectedScheda() As Datasets.cemfuDataSet.docFTASSchedaRow
        Get
            Return Me.rowSelectedScheda
        End Get
        Set(ByVal RowS As Datasets.cemfuDataSet.docFTASSchedaRow)
            Me.rowSelectedScheda = RowS
            proRefreshDatiScheda()
        End Set
    End Property

#End Region
#Region " Interface "
    ''' <summary>
    ''' While the form is hidden only the marker is set and cleared, and the controls keep their
    ''' previous contents.
    ''' </summary>
    Protected Friend Sub proRefreshDatiScheda()
        Me.Tag = "!"
        If Me.Visible Then
            ' Without a row, the picker is hidden, both text boxes are read-only and the default
            ' buttons are disabled.
            Dim bCond As Boolean = Me.SelectedScheda IsNot Nothing
            Me.comDocdtDoc.Visible = bCond
            Me.txtDocFirma.ReadOnly = Not bCond
            Me.txtDocMansione.ReadOnly = Not bCond
            Me.buDataDefault.Enabled = bCond
            Me.buFirmaDefault.Enabled = bCond
            Me.buMansioneDefault.Enabled = bCond

            If Me.SelectedScheda IsNot Nothing Then
                With Me.SelectedScheda
                    ' A null date blanks the picker (a blank custom format): the date it still
                    ' holds is not shown.
                    If .IsdtSchedaNull = False Then
                        Me.comDocdtDoc.Format = DateTimePickerFormat.Long
                        Me.comDocdtDoc.Value = .dtScheda
                    Else
                        Me.comDocdtDoc.CustomFormat = " "
                        Me.comDocdtDoc.Format = DateTimePickerFormat.Custom
                    End If
                    If .IsFirmaNull = False Then
                        Me.txtDocFirma.Text = .Firma
                    Else
                        Me.txtDocFirma.Text = String.Empty
                    End If
                    If .IsMansioneNull = False Then
                        Me.txtDocMansione.Text = .Mansione
                    Else
                        Me.txtDocMansione.Text = String.Empty
                    End If
                End With
            Else
                Me.txtDocFirma.Text = String.Empty
                Me.txtDocMansione.Text = String.Empty
            End If
        End If
        ' Clearing the marker makes the change handlers write to the row again.
        Me.Tag = String.Empty
    End Sub
#End Region
#Region " User's Interface "

    Private Sub comDocdtDoc_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comDocdtDoc.ValueChanged
        If Me.Tag <> "!" AndAlso Me.SelectedScheda IsNot Nothing Then
            ' Switching back to the Long format shows the chosen date in a picker that was blanked
            ' for a null dtScheda.
            Me.comDocdtDoc.Format = DateTimePickerFormat.Long
            Me.SelectedScheda.dtScheda = Me.comDocdtDoc.Value
            RaiseEvent eSpecialEditing()
        End If
    End Sub
    Private Sub comDocdtDoc_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles comDocdtDoc.CloseUp
        ' Picking in a blank picker the date it still holds raises no ValueChanged: it is taken here.
        If Me.comDocdtDoc.Format = DateTimePickerFormat.Custom Then comDocdtDoc_ValueChanged(sender, e)
    End Sub
    Private Sub txtDocFirma_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDocFirma.TextChanged
        If Me.Tag <> "!" AndAlso Me.SelectedScheda IsNot Nothing Then
            Me.SelectedScheda.Firma = Me.txtDocFirma.Text
            RaiseEvent eSpecialEditing()
        End If
    End Sub
    Private Sub txtDocMansione_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDocMansione.TextChanged
        If Me.Tag <> "!" AndAlso Me.SelectedScheda IsNot Nothing Then
            Me.SelectedScheda.Mansione = Me.txtDocMansione.Text
            RaiseEvent eSpecialEditing()
        End If
    End Sub

    Private Sub buDataDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDataDefault.Click
        If Me.Tag <> "!" AndAlso Me.SelectedScheda IsNot Nothing Then
            ' Setting Value to Now raises the picker's ValueChanged, and that handler stores the
            ' date in the row.
            Me.comDocdtDoc.Value = Now
            RaiseEvent eSpecialEditing()
        End If
    End Sub
    Private Sub buFirmaDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFirmaDefault.Click
        ' Firma is taken from the parent docFTAS row, or, when that field is null, from the
        ' current user's FIRMA field; TextChanged then writes it into the row.
        If Me.Tag <> "!" AndAlso Me.SelectedScheda IsNot Nothing AndAlso Me.SelectedScheda.docFTASRow IsNot Nothing Then
            With Me.SelectedScheda.docFTASRow
                If .IsFirmaNull = False Then
                    Me.txtDocFirma.Text = .Firma
                Else
                    Me.txtDocFirma.Text = clUtente.CurrentUser.Campi("FIRMA").ToString
                End If
            End With
            RaiseEvent eSpecialEditing()
        End If
    End Sub
    Private Sub buMansioneDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buMansioneDefault.Click
        ' Works like the Firma default, using the parent row's Mansione and the user's MANSIONE
        ' field.
        If Me.Tag <> "!" AndAlso Me.SelectedScheda IsNot Nothing AndAlso Me.SelectedScheda.docFTASRow IsNot Nothing Then
            With Me.SelectedScheda.docFTASRow
                If .IsMansioneNull = False Then
                    Me.txtDocMansione.Text = .Mansione
                Else
                    Me.txtDocMansione.Text = clUtente.CurrentUser.Campi("MANSIONE").ToString
                End If
            End With
            RaiseEvent eSpecialEditing()
        End If
    End Sub
#End Region

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        Me.InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        Me.cusdtDoc = New Framework.UI.ucCustomPaintTextBox(Me.comDocdtDoc)
        ' The shadow text is looked up through GetString and wrapped in parentheses.
        Me.cusdtDoc.ShadowText = "(" & Framework.App.BaseApp.GetString("Data valutazione rischio") & ")"
    End Sub

End Class
