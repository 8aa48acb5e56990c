' Shows a read-only statistics grid for one stored item. Init looks up the item's row by GUID in
' the caller's Statistiche table and turns each column of that row into a row of the control's own
' InternalSource table, with a localized label and the value as text. The constructor sets up the
' grid's context menu and selection keys. The ISupportsEdit members allow only copy and
' select-all. Init must run after construction, and it binds the grid only when the STATS layout
' loads; until then the grid shows its empty-list message.
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Config
Imports Jallavik.Framework.Data.Enums
Imports Jallavik.Framework.Events
Imports Jallavik.Framework.Extensions
Imports Jallavik.Framework.UI.Const
Imports Jallavik.Framework.UI.Delegates
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Menu

Namespace UI
Public Class ucStatistiche
    Implements ISupportsEdit

    ''' <summary>
    ''' Created lazily by InternalSource and kept for the life of the control, so repeated Init
    ''' calls reuse the same table instead of building a new one.
    ''' </summary>
    Private dsInternalSource As DataSet = Nothing

    ''' <summary>
    ''' Ritorna la sorgente dati interna
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property InternalSource() As DataSet
        Get
            ' Builds the dataset on first access only. Init fills the three string columns by
            ' position, so CI receives the source column name, PropertyName the label and
            ' PropertyValue the text value.
            If Me.dsInternalSource Is Nothing Then
                Me.dsInternalSource = New DataSet("ucStatistiche")

                Dim dtStatistiche As DataTable = Me.dsInternalSource.Tables.Add("Statistiche")
                ' CI becomes the primary key, so each source column name may appear once;
                ' DataTable column names are already unique, so one Init cannot add a duplicate
                ' key.
                Dim pkCI As DataColumn = dtStatistiche.Columns.Add("CI", GetType(String))
                dtStatistiche.Columns.Add("PropertyName", GetType(String))
                dtStatistiche.Columns.Add("PropertyValue", GetType(String))
                ' Init clears this table before adding rows, so a second Init on the same
                ' instance replaces the previous item's rows.
                dtStatistiche.PrimaryKey = New DataColumn() {pkCI}
            End If
            Return Me.dsInternalSource
        End Get
    End Property

    ''' <summary>
    ''' Returns True whenever dsSource contains a Statistiche table, even if no row matches gGUID or
    ''' the STATS layout fails to load. Returns False for a null source, a missing table or any
    ''' exception, which is logged. Rows.Find needs the source table to have a primary key,
    ''' otherwise it throws and ends in the catch.
    ''' </summary>
    Public Function Init(ByVal dsSource As DataSet, ByVal gGUID As Guid) As Boolean
        Dim bReturn As Boolean = False
        Try
            If Not dsSource Is Nothing AndAlso dsSource.Tables.Contains("Statistiche") Then
                ' Cleared before the lookup, so a GUID with no match leaves the table empty rather
                ' than still holding the previous item.
                Me.InternalSource.Tables("Statistiche").Rows.Clear()
                Dim dtSource As DataTable = dsSource.Tables("Statistiche")
                Dim rowSource As DataRow = Nothing
                ' On an empty source table the lookup is skipped and rowSource stays Nothing, so
                ' no rows are added.
                If dtSource.Rows.Count > 0 Then
                    rowSource = dtSource.Rows.Find(gGUID)
                End If
                If Not rowSource Is Nothing Then
                    Dim dtInternal As DataTable = Me.InternalSource.Tables("Statistiche")
                    ' One output row per source column, in the source's column order; for example
                    ' a non-null dtModifica column yields ("dtModifica", the localized "Data
                    ' ultima modifica:", the value's ToString).
                    For Each cColumn As DataColumn In dtSource.Columns
                        Dim sPropertyName As String = cColumn.ColumnName
                        Dim sPropertyDescription As String = String.Empty
                        ' Localized default shown for columns that are DBNull in the matched row.
                        Dim sPropertyValue As String = BaseApp.GetString("N.D.")
                        Select Case sPropertyName
                            Case "GUID"
                                sPropertyDescription = BaseApp.GetString("Identificatore univoco (GUID):")
                            Case "dtCreazione"
                                sPropertyDescription = BaseApp.GetString("Data di aggiunta al database:")
                            Case "dtModifica"
                                sPropertyDescription = BaseApp.GetString("Data ultima modifica:")
                            Case "ContatoreModifiche"
                                sPropertyDescription = BaseApp.GetString("Totale modifiche:")
                            Case "ContatoreImportazioni"
                                sPropertyDescription = BaseApp.GetString("Totale importazioni:")
                            Case "ContatoreEsportazioni"
                                sPropertyDescription = BaseApp.GetString("Totale esportazioni:")
                            Case "UtenteCreazioneCI"
                                sPropertyDescription = BaseApp.GetString("Utente che ha aggiunto l'elemento:")
                            Case "UtenteModificaCI"
                                sPropertyDescription = BaseApp.GetString("Utente ultima modifica:")
                            Case "Tabella"
                                sPropertyDescription = BaseApp.GetString("Tabella database:")
                            ' Columns without a known label show their own column name as the
                            ' description.
                            Case Else
                                sPropertyDescription = sPropertyName
                        End Select
                        If Not rowSource Is Nothing AndAlso Not rowSource.IsNull(sPropertyName) Then
                            sPropertyValue = rowSource(sPropertyName).ToString
                        End If
                        dtInternal.Rows.Add(sPropertyName, sPropertyDescription, sPropertyValue)
                    Next
                End If
                ' The layout load gates the binding: if STATS cannot be loaded, the internal table
                ' is still filled but the grid is neither reconfigured nor bound to it.
                If Me.grd.LoadLayout("STATS") Then
                    Me.grd.ColumnCheckVisible = False
                    Me.grd.ColumnIconVisible = False
                    Me.grd.ColumnRadioVisible = False
                    Me.grd.SetDataSource(Me.InternalSource, "Statistiche")
                End If
                bReturn = True
            End If
        Catch currentException As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(currentException)
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' All grid setup sits behind the DesignMode check, so in the designer the grid keeps its
    ''' defaults and gets no context menu.
    ''' </summary>
    Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent()
        If Not BaseApp.DesignMode Then
            ' The MAIN.EDIT strip is built with this control passed as its last argument and is
            ' then attached to the grid below.
            Dim msDynamicMenuStrip As ContextMenuStrip = clContextMenuManager.CreateStrip("MAIN.EDIT", Nothing, Me)

            BaseApp.FixDefaultFont(Me.Controls)
            Me.labJunk.Text = BaseApp.GetString("Statistiche di utilizzo:")

            'Gestisce il menu contestuale dinamico
            Me.grd.ContextMenuStrip = msDynamicMenuStrip

            'Rende la lista multiselezionabile
            Me.grd.MultiSelect = True '' rende la lista multiselezionabile
            'Consente all'utente di selezionare rapidamente tutte le righe premendo Ctrl-A
            Me.grd.SelectAllOnControlA = True
            ' Consente all'utente di copiare le righe selezionate negli appunti premendo Ctrl-C
            Me.grd.CopySelectionOnControlC = True

            ' Shown while the grid has no rows, which includes an Init whose GUID matches no
            ' source row.
            Me.grd.EmptyListMsg = BaseApp.GetString("Statistiche non disponibili per gli elementi non ancora salvati")
        End If

    End Sub

#Region " ISupportEdit "

    ''' <summary>
    ''' Copy is offered only when the grid has at least one item and at least one of them is
    ''' selected.
    ''' </summary>
    Public Overridable ReadOnly Property CanCopy() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCopy
        Get
            If Me.grd.Items.Count > 0 AndAlso Me.grd.SelectedItems.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cut, delete, paste, undo, redo and properties all report False, and their methods below are
    ''' empty, so the statistics cannot be edited from the menu.
    ''' </summary>
    Public Overridable ReadOnly Property CanCut() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCut
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property CanDelete() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanDelete
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanPaste() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanPaste
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mirrors MultiSelect, which the constructor turns on outside design mode, so select-all is
    ''' offered at run time.
    ''' </summary>
    Public ReadOnly Property CanSelectAll() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanSelectAll
        Get
            Return Me.grd.MultiSelect
        End Get
    End Property

    Public Overridable ReadOnly Property CanShowProperties() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanShowProperties
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanUndo() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Copies the grid selection to the clipboard; any exception is discarded, so on failure the
    ''' command simply does nothing.
    ''' </summary>
    Public Overridable Sub Copy() Implements Framework.UI.Menu.ISupportsEdit.Copy
        Try
            Me.grd.CopySelectionToClipboard()
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Cut() Implements Framework.UI.Menu.ISupportsEdit.Cut
    End Sub

    Public Overridable Sub Delete() Implements Framework.UI.Menu.ISupportsEdit.Delete
    End Sub

    Public Sub Paste() Implements Framework.UI.Menu.ISupportsEdit.Paste
    End Sub

    Public Sub Redo() Implements Framework.UI.Menu.ISupportsEdit.Redo
    End Sub

    Public ReadOnly Property RedoVisible() As Boolean Implements Framework.UI.Menu.ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Copy: exceptions from the grid are discarded.
    ''' </summary>
    Public Sub SelectAll() Implements Framework.UI.Menu.ISupportsEdit.SelectAll
        Try
            Me.grd.SelectAll()
        Catch ex As Exception

        End Try
    End Sub

    Public Overridable Sub ShowProperties() Implements Framework.UI.Menu.ISupportsEdit.ShowProperties
    End Sub

    Public Sub Undo() Implements Framework.UI.Menu.ISupportsEdit.Undo
    End Sub

    Public ReadOnly Property UndoVisible() As Boolean Implements Framework.UI.Menu.ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property

#End Region

End Class
End Namespace
