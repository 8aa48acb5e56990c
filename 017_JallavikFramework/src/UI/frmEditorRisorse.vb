' Presents a DataSet for browsing and editing: a combo lists its tables, the grid shows the chosen
' table through the bsLocale binding source, and the property grid pro shows the table, a column,
' the dataset, the cell, the row or the per-version values of the current cell, depending on
' comElemento. Open loads a file through one of three readers chosen by the dialog filter index,
' and Save writes it back. Setting DataSource refills the table combo and then reapplies ReadOnly,
' which is the one place that enables, disables or hides the editing controls, so any change of
' dataset or mode has to pass through those two setters. Copy and new-table commands all go
' through CopyRowToTable and NewTableFromModel. The menus that target other windows are rebuilt on
' demand from every open editor. Errors are recorded with EventMan.Generate and shown to the user
' with Display by the event handlers.
Imports System.ComponentModel
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.UI
Public Class frmEditorRisorse



#Region "Tipi"

    ''' <summary>
    ''' Classe che genera una property specifica per l'oggetto da visualizzare nella property grid
    ''' </summary>
    Protected Class clDataRowFieldValuePropertyDescriptor(Of T)

#Region "Variabili private"

        ''' <summary>
        ''' Variabile privata. Definisce quale dovrà essere la datarow di partenza dalla quale trarre il valore da esporre alla property grid
        ''' get della proprietà Parent
        ''' </summary>
        ''' <remarks></remarks>
        Private rowParent As DataRow

        ''' <summary>
        ''' Variabile privata. Datacolumn che determina quale porzione della datarow Me.Parent debba essere esposta nella property grid.
        ''' </summary>
        ''' <remarks></remarks>
        Private colSource As DataColumn

#End Region

#Region "Proprietà"

        ''' <summary>
        ''' Get. Restituisce il riferimento alla datarow che deve venir considerata come sorgente dei valori da visualizzare nella property grid.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public ReadOnly Property Parent() As DataRow
            Get
                ' The row is set once by the constructor and never replaced, so each descriptor
                ' stays tied to one row and one column for its whole life.
                Return Me.rowParent
            End Get
        End Property

#End Region

#Region "Proprietà di Accesso ai valori"

        ''' <summary>
        ''' Get e Set. Recupera il valore attualmente memorizzato e proposto nella rosa corrente della datacolumn sorgente apparentenete alla datarow Me.Parent se il RowVersion.Current è disponibile.
        ''' Imposta il valore al valore memorizzato nella rosa corrente della datacolumn sorgente apparentenete alla datarow Me.Parent
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Current() As T
            Get
                Dim otmpResult As T

                ' HasVersion guards against reading a version the row does not hold, such as
                ' Current on a deleted row, where Item would throw. IsNull turns DBNull into the
                ' default of T, so the CType below never receives DBNull.
                If (Me.Parent.HasVersion(DataRowVersion.Current) AndAlso Not Me.Parent.IsNull(Me.colSource, DataRowVersion.Current)) Then
                    otmpResult = CType(Me.Parent.Item(Me.colSource, DataRowVersion.Current), T)
                Else
                    ' Nothing here means the default of T: 0 for a numeric column, False for
                    ' Boolean and Nothing for reference types. A null cell in an Int32 column
                    ' therefore shows as 0, not as empty.
                    otmpResult = Nothing
                End If

                Return otmpResult
            End Get
            Set(ByVal value As T)
                ' The write gives no version. If the row is inside an edit it becomes the Proposed
                ' value until EndEdit; otherwise it changes Current straight away.
                Me.Parent.Item(Me.colSource) = value
            End Set
        End Property


        ''' <summary>
        ''' Get. Recupera il valore memorizzato e proposto nella rosa di default della datacolumn sorgente
        ''' apparentenete alla datarow Me.Parent se il RowVersion.Default è disponibile.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property [Default]() As T
            Get
                Dim otmpResult As T

                ' Default resolves to Proposed while the row is being edited and to Current
                ' otherwise, so its value usually equals one of the other getters.
                If (Me.Parent.HasVersion(DataRowVersion.Default) AndAlso Not Me.Parent.IsNull(Me.colSource, DataRowVersion.Default)) Then
                    otmpResult = CType(Me.Parent.Item(Me.colSource, DataRowVersion.Default), T)
                Else
                    otmpResult = Nothing
                End If

                Return otmpResult
            End Get
        End Property

        ''' <summary>
        ''' Get. Recupera il valore memorizzato e proposto nella rosa originale della datacolumn sorgente
        ''' apparentenete alla datarow Me.Parent se il RowVersion.Original è disponibile.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public ReadOnly Property Original() As T
            Get
                Dim otmpResult As T

                ' A row that was added and never accepted has no Original version. For such a row
                ' this getter returns the default of T, even though Current may hold a value.
                If (Me.Parent.HasVersion(DataRowVersion.Original) AndAlso Not Me.Parent.IsNull(Me.colSource, DataRowVersion.Original)) Then
                    otmpResult = CType(Me.Parent.Item(Me.colSource, DataRowVersion.Original), T)
                Else
                    otmpResult = Nothing
                End If

                Return otmpResult
            End Get
        End Property

        ''' <summary>
        ''' Get. Recupera il valore memorizzato e proposto nella rosa proposta della datacolumn sorgente
        ''' apparentenete alla datarow Me.Parent se il RowVersion.Proposed è disponibile.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public ReadOnly Property Proposed() As T
            Get
                Dim otmpResult As T

                ' Proposed exists only between BeginEdit and EndEdit or CancelEdit. Outside an
                ' edit, including edits already committed by the binding source, this returns the
                ' default of T.
                If (Me.Parent.HasVersion(DataRowVersion.Proposed) AndAlso Not Me.Parent.IsNull(Me.colSource, DataRowVersion.Proposed)) Then
                    otmpResult = CType(Me.Parent.Item(Me.colSource, DataRowVersion.Proposed), T)
                Else
                    otmpResult = Nothing
                End If

                Return otmpResult
            End Get
        End Property

#End Region

#Region "Costruttore"

        ''' <summary>
        ''' New. Costruttore.
        ''' </summary>
        ''' <param name="rowParentNEW"></param>
        ''' <param name="colSourceNEW"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef rowParentNEW As DataRow, ByRef colSourceNEW As DataColumn)
            ' Both parameters are passed ByRef but only read here. The fields keep references to
            ' the live row and column, so later edits to the row show through the getters.
            Me.rowParent = rowParentNEW
            Me.colSource = colSourceNEW
        End Sub

#End Region

    End Class

#End Region

#Region "Variabili"

    ''' <summary>
    ''' Variabile privata relativa alla proprietà DataSource
    ''' </summary>
    ''' <remarks></remarks>
    Private dsDataSource As DataSet = Nothing

    ''' <summary>
    ''' Variabile privata relativa alla proprietà XMLFileName
    ''' </summary>
    ''' <remarks></remarks>
    Private sXMLFileName As String = String.Empty

    ''' <summary>
    ''' Variabile privata relativa alla proprietà ReadOnly.
    ''' </summary>
    ''' <remarks></remarks>
    Private boReadOnly As Boolean = False

#End Region

#Region "Proprietà"

    ''' <summary>
    ''' Get e Set. Specifica il dataset da editare in modo visuale.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DataSource() As DataSet
        Get
            ' Returns the dataset as assigned; the setter below is the only path that also
            ' refreshes the table list and the controls.
            Return Me.dsDataSource
        End Get
        Set(ByVal value As DataSet)

            ' The field is stored first because the ReadOnly setter called at the end reads
            ' dsDataSource to decide which controls to enable.
            Me.dsDataSource = value

            ' This is a reference comparison: only the application's own locale dataset object
            ' gets its title from the "LocalDataSet.XML" string lookup. Any other dataset keeps
            ' whatever XMLFileName was set before, which Open assigns just before this setter
            ' runs.
            If (Me.dsDataSource Is BaseApp.Current.LocaleDataSet) Then
                Me.XMLFileName = BaseApp.GetString("LocalDataSet.XML")
            End If
            ' The combo is cleared before the refill, so switching datasets never leaves tables of
            ' the old one listed; assigning Nothing leaves it empty.
            Me.comTabella.ComboBox.Items.Clear()
            If (Me.dsDataSource IsNot Nothing) Then
                For Each dtTMP As DataTable In Me.dsDataSource.Tables
                    ' The DataTable objects themselves are stored as items, so other handlers can
                    ' cast SelectedItem straight back to DataTable. The displayed text, and the
                    ' sort order below, come from the table's ToString, which is based on its
                    ' TableName.
                    Me.comTabella.ComboBox.Items.Add(dtTMP)
                Next
                Me.comTabella.ComboBox.Sorted = True
            End If

            ' Reassigning the stored flag to itself reruns the ReadOnly setter, so the controls
            ' match the new dataset. For example, going from Nothing to a dataset with the flag
            ' False enables Save and shows the editing buttons.
            Me.ReadOnly = boReadOnly
        End Set
    End Property

    ''' <summary>
    ''' Get e Protected Set. Specifica il nome del file XML da caricare nella proprietà Me.DataSource.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property XMLFileName() As String
        Get
            ' The setter is Protected, so outside code cannot change this name; Open and the
            ' DataSource setter set it.
            Return Me.sXMLFileName
        End Get
        Protected Set(ByVal value As String)
            ' The window title follows the name: Nothing or empty gives "Editor Risorse", and a
            ' name such as dati.xml gives "Editor Risorse (dati.xml)".
            Me.sXMLFileName = value
            If (String.IsNullOrEmpty(Me.sXMLFileName)) Then
                Me.Text = "Editor Risorse"
            Else
                Me.Text = String.Format("Editor Risorse ({0})", Me.sXMLFileName)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get e Set. Specifica se il Dataset deve essere aperto in sola lettura.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property [ReadOnly]() As Boolean
        Get
            Return Me.boReadOnly
        End Get
        Set(ByVal value As Boolean)
            Me.boReadOnly = value
            ' Saving and every editing command need both a dataset and the flag off. With ReadOnly
            ' False and a dataset loaded the expression is True; with no dataset it is False
            ' whatever the flag says. Both operands are Boolean, so And acts as a logical and
            ' here.
            Me.buSave.Enabled = (Not (Me.boReadOnly) And Me.dsDataSource IsNot Nothing)
            Me.mnuFileSave.Enabled = (Not (Me.boReadOnly) And Me.dsDataSource IsNot Nothing)

            Me.mnuEdit.Visible = (Not (Me.boReadOnly) And Me.dsDataSource IsNot Nothing)
            Me.buNewTable.Visible = (Not (Me.boReadOnly) And Me.dsDataSource IsNot Nothing)
            Me.sep014.Visible = (Not (Me.boReadOnly) And Me.dsDataSource IsNot Nothing)
            Me.buAddRecord.Visible = (Not (Me.boReadOnly) And Me.dsDataSource IsNot Nothing)
            Me.buDelRecord.Visible = (Not (Me.boReadOnly) And Me.dsDataSource IsNot Nothing)
            Me.buClone.Visible = (Not (Me.boReadOnly) And Me.dsDataSource IsNot Nothing)
            Me.sep015.Visible = (Not (Me.boReadOnly) And Me.dsDataSource IsNot Nothing)
            Me.buTools.Visible = (Not (Me.boReadOnly) And Me.dsDataSource IsNot Nothing)

            ' The table combo and the grid depend only on having a dataset, so a read-only editor
            ' can still browse every table.
            Me.comTabella.Enabled = (Me.dsDataSource IsNot Nothing)

            Me.txtEditor.Visible = (Me.dsDataSource IsNot Nothing)
            Me.txtEditor.ReadOnly = Me.boReadOnly
            ' The second panel of panMain is collapsed in read-only mode and shown otherwise,
            ' independently of whether a dataset is loaded.
            Me.panMain.Panel2Collapsed = Me.boReadOnly
            Me.grd.Visible = (Me.dsDataSource IsNot Nothing)
            ' The grid is made read-only only when there is a dataset and the flag is on; with no
            ' dataset the grid is hidden by the line above anyway.
            Me.grd.ReadOnly = ((Me.boReadOnly) And (Me.dsDataSource IsNot Nothing))
        End Set
    End Property

#End Region

#Region "Metodi"

    ''' <summary>
    ''' Function. Mostra il dialogo di apertura e carica il file selezionato nel dataset.
    ''' </summary>
    ''' <returns>'True' se l'operazione va a buon fine altrimenti 'False'.</returns>
    ''' <remarks></remarks>
    Public Function Open() As Boolean
        ' The result is True when a file was loaded and also when the user cancels the dialog. It
        ' is False only after an exception has been recorded with Generate, which is why callers
        ' call Display only on False.
        Dim boResult As Boolean = False
        Try
            If (Me.diaOpen.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                Dim sFileName As String = Me.diaOpen.FileName
                ' FilterIndex is 1-based. Index 1 reads bytes through DeCompress, index 2 reads
                ' plain XML, and any other index reads tab-separated text.
                Dim iCurrentExtension As Integer = Me.diaOpen.FilterIndex
                ' This local variable hides the field of the same name. It reaches the form only
                ' through DataSource at the end, so a half-read file is never shown.
                Dim dsDataSource As New DataSet

                If (iCurrentExtension = 1) Then

                    Dim bytXML() As Byte
                    Dim bm As New Core.clBLOBMan

                    'Carica tutto il file in memoria
                    Using FS As New IO.FileStream(sFileName, IO.FileMode.Open, IO.FileAccess.Read)
                        ' Convert.ToInt32 throws OverflowException for files over Int32.MaxValue
                        ' bytes. The exception lands in the Catch below and drops only this file.
                        ReDim bytXML(Convert.ToInt32(FS.Length))
                        FS.Read(bytXML, 0, Convert.ToInt32(FS.Length))
                        FS.Close()
                    End Using

                    ' The decompressed buffer replaces the raw one. The MemoryStream below reads
                    ' it from offset 0 over its full length.
                    bytXML = bm.DeCompress(bytXML)

                    'Importa il contenuto del buffer nel dataset
                    Using MS As New IO.MemoryStream(bytXML, 0, bytXML.Length)
                        ' ReadXml fills the new dataset from the decompressed XML and uses an
                        ' inline schema when one is present, which is how column types written by
                        ' Save come back.
                        dsDataSource.ReadXml(MS)
                    End Using

                ElseIf (iCurrentExtension = 2) Then

                    ' Plain XML is read straight from the path, with the same schema handling as
                    ' the branch above.
                    dsDataSource.ReadXml(sFileName)


                Else

                    ' The reader is built with True and Chr(9), so fields are split on tab
                    ' characters, and the first line is read as the field headers used below.
                    Using csv As New Data.Csv.CsvReader(New System.IO.StreamReader(sFileName), True, Chr(9))

                        ' This test is the same as FieldCount >= 1. A file with no fields adds no
                        ' table, yet the empty dataset still becomes DataSource below.
                        If (csv.FieldCount - 1 >= 0) Then

                            ' Tab-separated input always produces exactly one table, named "csv".
                            Dim dtResult As New DataTable("csv")

                            Dim vstrHeads() As String = csv.GetFieldHeaders

                            If (vstrHeads IsNot Nothing AndAlso vstrHeads.Count > 0) Then
                                For Each Item In vstrHeads
                                    ' Every column is typed Object, so the values are stored
                                    ' exactly as the reader returns them, with no conversion. A
                                    ' repeated header name makes Columns.Add throw, and the Catch
                                    ' below reports it.
                                    Dim ColTMP As New DataColumn(Item, GetType(Object))
                                    dtResult.Columns.Add(ColTMP)
                                Next
                            End If

                            While csv.ReadNextRecord
                                Dim oRigaTMP As DataRow = dtResult.NewRow

                                ' Fields are copied by position, so field N of each record goes
                                ' into column N created from header N.
                                For Counter As Integer = 0 To csv.FieldCount - 1
                                    oRigaTMP(Counter) = csv(Counter)
                                Next

                                dtResult.Rows.Add(oRigaTMP)
                            End While

                            dsDataSource.Tables.Add(dtResult)
                        End If
                    End Using


                End If

                ' The file name is set before DataSource so that the title shows the file just
                ' loaded. The DataSource setter replaces it only for the locale dataset.
                Me.XMLFileName = sFileName
                Me.DataSource = dsDataSource
            End If

            'Imposta i valori restituiti dal metodo
            boResult = True
        Catch ex As Exception
            'Catch di un qualsiasi errore
            boResult = False
            ' A failure leaves the dataset already shown in place. Only the one being read is
            ' dropped.
            'Gestione dell'errore
            BaseApp.Current.EventMan.Generate(ex)
        End Try

        Return boResult
    End Function


    ''' <summary>
    ''' Function. Salva il Dataset su file
    ''' </summary>
    ''' <returns>'True' se il salvataggio è andato a buon fine, 'False' in tutti gli altri casi.</returns>
    ''' <remarks></remarks>
    Public Function Save() As Boolean
        ' Follows the same return rule as Open: True on success or cancel, and False only after a
        ' caught exception has been passed to Generate.
        Dim boResult As Boolean = False
        Try

            ' The dialog is prefilled with the current file name; an empty name leaves the box
            ' empty.
            Me.diaSave.FileName = Me.XMLFileName

            If (Me.diaSave.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                Dim sFileName As String = Me.diaSave.FileName
                Dim iFilterSel As Integer = Me.diaSave.FilterIndex

                ' Index 1 mirrors Open's first branch: the dataset is serialized to memory, passed
                ' through Compress and written as raw bytes. Every other index writes plain XML
                ' with its schema, including indexes that Open reads as tab-separated text.
                If (iFilterSel = 1) Then
                    Dim bytXML() As Byte
                    Dim bm As New Core.clBLOBMan

                    Using MS As New IO.MemoryStream
                        ' The schema is written before compression, as in the plain XML branch,
                        ' so column types come back when the file is reopened.
                        Me.DataSource.WriteXml(MS, XmlWriteMode.WriteSchema)
                        ' ToArray copies only the bytes written, not the stream's whole internal
                        ' buffer.
                        bytXML = MS.ToArray
                        MS.Close()
                    End Using

                    bytXML = bm.Compress(bytXML)

                    ' FileMode.Create truncates an existing file, so a shorter save leaves no
                    ' trailing bytes from the old content.
                    Using FS As New IO.FileStream(sFileName, IO.FileMode.Create, IO.FileAccess.Write)
                        FS.Write(bytXML, 0, bytXML.Length)
                        FS.Flush()
                        FS.Close()
                    End Using
                Else
                    ' Save is reached only through buSave and mnuFileSave, which the ReadOnly
                    ' setter disables whenever DataSource is Nothing.
                    Me.DataSource.WriteXml(sFileName, XmlWriteMode.WriteSchema)
                End If
            End If

            'Imposta i valori restituiti dal metodo
            boResult = True
        Catch ex As Exception
            'Catch di un qualsiasi errore
            boResult = False
            'Gestione dell'errore
            BaseApp.Current.EventMan.Generate(ex)
        End Try
        Return boResult
    End Function


    ''' <summary>
    ''' Function. Crea una nuova tabella a partire da una tabella modello.
    ''' </summary>
    ''' <param name="tableModel">Tabella modello da duplicare.</param>
    ''' <param name="boCopyData">Se 'True' i dati verranno duplicati, altrimenti no.</param>
    ''' <returns>Riferimento alla DataTable generata o 'Nothing' in caso di errore.</returns>
    ''' <remarks></remarks>
    Public Function NewTableFromModel(ByRef tableModel As DataTable, ByVal boCopyData As Boolean) As DataTable
        ' The proposed name is the model's name plus "Copia", for example "Lingue" becomes
        ' "LingueCopia". With no model, the selected table's text is used instead; with neither,
        ' the proposal is empty.
        Dim sNewTableName As String = String.Empty
        Dim otmpNewTable As DataTable = Nothing

        If (tableModel Is Nothing AndAlso Me.comTabella.ComboBox.SelectedItem IsNot Nothing) Then
            sNewTableName = String.Concat(Me.comTabella.ComboBox.SelectedItem.ToString, "Copia")
        ElseIf (tableModel IsNot Nothing) Then
            sNewTableName = String.Concat(tableModel.TableName, "Copia")
        End If

        ' The user can edit the proposal. If the result is Nothing or empty, no table is made and
        ' the method returns Nothing.
        sNewTableName = frmGenericInputBox.ShowModal("Inserisci il nome della nuova tabella", "Digita il nome da assegnare alla nuova tabella:", "Nome tabella", sNewTableName)

        If (sNewTableName IsNot Nothing AndAlso Not String.IsNullOrEmpty(sNewTableName)) Then
            If (tableModel Is Nothing) Then
                ' With no model the new table has no columns at all, even when a table is selected
                ' in the combo.
                otmpNewTable = New DataTable(sNewTableName)

            Else
                ' Clone copies the columns and constraints of the model but none of its rows.
                otmpNewTable = tableModel.Clone

                ' The table is renamed before it joins DataSource. A name already used in the
                ' dataset makes Tables.Add below throw, and with no Try in this method that
                ' exception goes back to the handler that called it.
                otmpNewTable.TableName = sNewTableName

                If (boCopyData) Then
                    For Each Riga As DataRow In tableModel.Rows
                        Try
                            ' Each row is added as a new Added row from its current values. A row
                            ' that breaks a constraint, or a deleted model row whose values cannot
                            ' be read, is logged to GlobalLogger and skipped while the loop goes
                            ' on.
                            otmpNewTable.Rows.Add(Riga.ItemArray)
                        Catch ex As Exception
                            BaseApp.Current.GlobalLogger.Append(ex)
                        End Try
                    Next
                End If

            End If
        End If

        If (otmpNewTable IsNot Nothing) Then
            ' The table is always added to this window's DataSource, even when the model came from
            ' another editor window.
            Me.DataSource.Tables.Add(otmpNewTable)
            Me.comTabella.ComboBox.Items.Add(otmpNewTable)

            ' Selecting the new table raises comTabella's SelectedIndexChanged, which rebinds the
            ' grid to it.
            Me.comTabella.ComboBox.SelectedItem = otmpNewTable


            ' The property grid is refreshed for the new selection; if that fails, the events
            ' already recorded are shown.
            If Not Me.priUpdatePro Then
                BaseApp.Current.EventMan.Display()
            End If
        End If


        Return otmpNewTable
    End Function

    ''' <summary>
    ''' Function. Duplica le datarow all'interno di DataTable.
    ''' </summary>
    ''' <param name="rowsOriginal">Righe originali da trasferire.</param>
    ''' <param name="tableDest">DataTable all'interno della quale trasferire i dati delle righe originali. 
    ''' Se la table è Nothing le righe vengono duplicate nella tabella di appartenenza.</param>
    ''' <returns>'True' se effettuato correttamente, 'False' in tutti gli altri casi.</returns>
    ''' <remarks></remarks>
    Public Function CopyRowToTable(ByRef rowsOriginal() As DataRow, ByRef tableDest As DataTable) As Boolean
        Dim boResult As Boolean = False
        Try

            ' Each row goes through the single-row overload. The first exception stops the loop,
            ' leaving earlier rows already imported, and the method returns False after Generate
            ' and Display.
            For Each RigaTMP As DataRow In rowsOriginal
                Me.CopyRowToTable(RigaTMP, tableDest)
            Next

            'Imposta i valori restituiti dal metodo
            boResult = True
        Catch ex As Exception
            'Catch di un qualsiasi errore
            boResult = False
            'Gestione dell'errore
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
        End Try

        Return boResult
    End Function

    ''' <summary>
    ''' Function. Duplica la datarow all'interno di DataTable.
    ''' </summary>
    ''' <param name="rowOriginal">RowOriginale da trasferire.</param>
    ''' <param name="tableDest">DataTable all'interno della quale trasferire i dati della RowOriginale. 
    ''' Se la table è Nothing la riga viene duplicata nella tabella di appartenenza.</param>
    ''' <returns>'True' se effettuato correttamente, 'False' in tutti gli altri casi.</returns>
    ''' <remarks></remarks>
    Public Function CopyRowToTable(ByRef rowOriginal As DataRow, ByRef tableDest As DataTable) As Boolean
        ' tableDest is ByRef, so when it is Nothing the caller's variable becomes the row's own
        ' table. Because the array overload passes the same variable for every row, all later rows
        ' also go to the first row's table.
        If (tableDest Is Nothing) Then
            tableDest = rowOriginal.Table
        End If

        ' ImportRow copies the row's values together with its state and versions, matching columns
        ' by name. Importing into a table with a primary key that already holds that key throws a
        ' constraint error.
        tableDest.ImportRow(rowOriginal)

        ' The result is always True; every failure reaches the caller as an exception.
        Return True
    End Function

#End Region

#Region "Metodi privati"

    ''' <summary>
    ''' The selected index of comElemento picks what the property grid shows. The result is True
    ''' unless an exception is caught, in which case the grid is cleared and the error is recorded
    ''' for the caller to Display.
    ''' </summary>
    Private Function priUpdatePro() As Boolean
        Dim boResult As Boolean = True

        Dim iScelta As Integer = Me.comElemento.SelectedIndex

        Try

            ' Clearing first means that a case which finds nothing to show leaves the grid empty
            ' rather than showing the previous object.
            Me.pro.SelectedObject = Nothing

            Select Case iScelta
                'DataTable selezionato
                Case 0
                    ' panGRD's second panel is expanded only in the column case, where txtEditor
                    ' is bound to that column.
                    Me.panGRD.Panel2Collapsed = True
                    If (Me.comTabella.ComboBox IsNot Nothing AndAlso Me.comTabella.ComboBox.SelectedItem IsNot Nothing) Then
                        Me.pro.SelectedObject = Me.comTabella.ComboBox.SelectedItem
                    End If
                    'DataColumn selezionato
                Case 1
                    If (Me.grd.CurrentCell IsNot Nothing AndAlso Me.grd.CurrentCell.OwningColumn IsNot Nothing) Then
                        Dim dtCurrentTable As DataTable = CType(Me.comTabella.ComboBox.SelectedItem, DataTable)
                        Dim colGRD As DataGridViewColumn = Me.grd.CurrentCell.OwningColumn
                        If (Not String.IsNullOrEmpty(colGRD.DataPropertyName)) Then
                            Dim colProperty As DataColumn = dtCurrentTable.Columns(colGRD.DataPropertyName)

                            Me.pro.SelectedObject = colProperty
                            ' The old Text binding is removed before adding the new one, because
                            ' binding the same property twice throws. The binding goes through
                            ' bsLocale, so the text follows the current record, and
                            ' OnPropertyChanged writes each change back as the user types; a null
                            ' value shows as an empty string.
                            Me.txtEditor.DataBindings.Clear()
                            Me.txtEditor.DataBindings.Add("Text", Me.bsLocale, colProperty.ColumnName, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
                        End If
                    End If
                    Me.panGRD.Panel2Collapsed = False
                    'Dataset corrente
                Case 2
                    Me.panGRD.Panel2Collapsed = True
                    Me.pro.SelectedObject = Me.DataSource
                    'Cella selezionata
                Case 3
                    Me.panGRD.Panel2Collapsed = True
                    Me.pro.SelectedObject = Me.grd.CurrentCell
                    'Datarow selezionato
                Case 4
                    Me.panGRD.Panel2Collapsed = True
                    If (Me.grd.CurrentCell IsNot Nothing AndAlso Me.grd.CurrentCell.OwningRow IsNot Nothing) Then
                        Dim dtCurrentTable As DataTable = CType(Me.comTabella.ComboBox.SelectedItem, DataTable)
                        Dim rowGRD As DataGridViewRow = Me.grd.CurrentCell.OwningRow
                        Dim oRowTMP As Object = rowGRD.DataBoundItem
                        If (oRowTMP IsNot Nothing AndAlso TypeOf (oRowTMP) Is DataRowView) Then
                            Dim rowPro As DataRow = CType(oRowTMP, DataRowView).Row

                            ' A deleted row's values cannot be read at the Current version, so the
                            ' property grid shows nothing for it.
                            If (rowPro.RowState = DataRowState.Deleted) Then
                                Me.pro.SelectedObject = Nothing
                            Else
                                Me.pro.SelectedObject = rowPro
                            End If

                        End If
                    End If
                    'CurrentValue selezionato
                Case 5
                    Me.panGRD.Panel2Collapsed = True
                    If (Me.grd.CurrentCell IsNot Nothing AndAlso Me.grd.CurrentCell.OwningColumn IsNot Nothing AndAlso Me.grd.CurrentCell.OwningRow IsNot Nothing) Then
                        Dim dtCurrentTable As DataTable = CType(Me.comTabella.ComboBox.SelectedItem, DataTable)
                        Dim colGRD As DataGridViewColumn = Me.grd.CurrentCell.OwningColumn
                        If (Not String.IsNullOrEmpty(colGRD.DataPropertyName)) Then


                            Dim oRowTMP As Object = Me.grd.CurrentCell.OwningRow.DataBoundItem
                            If (oRowTMP IsNot Nothing AndAlso TypeOf (oRowTMP) Is DataRowView) Then
                                Dim rowPro As DataRow = CType(oRowTMP, DataRowView).Row

                                If (rowPro.RowState <> DataRowState.Deleted) Then
                                    Dim colProperty As DataColumn = dtCurrentTable.Columns(colGRD.DataPropertyName)

                                    Me.pro.ItemSet.Clear()
                                    Me.pro.Item.Clear()

                                    ' The generic descriptor is closed at run time over the
                                    ' column's DataType. An Int32 column, for example, gives
                                    ' clDataRowFieldValuePropertyDescriptor(Of Int32), so its
                                    ' getters cast to that type.
                                    Dim tmpType As Type = GetType(clDataRowFieldValuePropertyDescriptor(Of ))
                                    Dim typeArgs() As Type = {colProperty.DataType}
                                    ' Activator passes the row and the column to the two-argument
                                    ' constructor.
                                    Dim otmpItem As Object = Activator.CreateInstance(tmpType.MakeGenericType(typeArgs), rowPro, colProperty)
                                    ' All four entries point to the same descriptor object, each
                                    ' naming one of its properties, so the grid shows the value of
                                    ' this one cell at each row version side by side.
                                    Me.pro.Item.Add("Current", otmpItem, "Current", False, "DataRowVersion", "Nella riga sono presenti valori correnti.", True)
                                    Me.pro.Item.Add("Default", otmpItem, "Default", True, "DataRowVersion", "Valore in Default", True)
                                    Me.pro.Item.Add("Original", otmpItem, "Original", True, "DataRowVersion", "Nella riga sono presenti i relativi valori originali.", True)
                                    Me.pro.Item.Add("Proposed", otmpItem, "Proposed", True, "DataRowVersion", "Nella riga è presente un valore proposto.", True)
                                    Me.pro.ItemSet.Add(Me.pro.Item)

                                    ' ShowCustomPropertiesSet is turned on only here; every other
                                    ' case assigns SelectedObject instead.
                                    If (Not (Me.pro.ShowCustomPropertiesSet)) Then
                                        Me.pro.ShowCustomPropertiesSet = True
                                    End If

                                    Me.pro.Refresh()

                                End If
                            End If
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' Any exception clears the property grid and is recorded with Generate. Callers call
            ' Display when they get False.
            boResult = False
            Me.pro.SelectedObject = Nothing
            BaseApp.Current.EventMan.Generate(ex)
        End Try

        Return boResult
    End Function

    ''' <summary>
    ''' Metodo che genera un menu con voci esclusivamente o datasource o table.
    ''' Il menu deve essere creato inserendo in Tag:
    ''' </summary>
    ''' <param name="mnuFather"></param>
    ''' <remarks></remarks>
    Private Sub priPopulateMenuWithDatasetOrTableList(ByRef mnuFather As ToolStripMenuItem)

        ' The submenu is rebuilt from scratch each time, so tables or windows added since the last
        ' opening appear.
        mnuFather.DropDownItems.Clear()

        ' The Tag decides which level is being built. A DataSet Tag gives one item per table,
        ' labelled with its row count such as "Lingue (12)", whose click goes to mnuTable_Click.
        ' Any other Tag gives one item per open editor window.
        If (mnuFather.Tag IsNot Nothing AndAlso TypeOf (mnuFather.Tag) Is DataSet) Then

            Dim ds As DataSet = CType(mnuFather.Tag, DataSet)

            For Each dt As DataTable In ds.Tables
                ' Rows.Count also counts rows marked as deleted.
                Dim sNomeTabella As String = String.Concat(dt.TableName, " (", CStr(dt.Rows.Count), ")")
                Dim mnu As New ToolStripMenuItem(sNomeTabella)
                mnu.Tag = dt
                AddHandler mnu.Click, AddressOf Me.mnuTable_Click
                mnuFather.DropDownItems.Add(mnu)
            Next

        Else

            For Each frmCurrentForm As Form In Application.OpenForms
                If (TypeOf frmCurrentForm Is frmEditorRisorse) Then
                    Dim frmCurrent As frmEditorRisorse = CType(frmCurrentForm, frmEditorRisorse)

                    ' The item is labelled with that window's file name, so a window with no file
                    ' name gives an item with no text apart from the marker below.
                    Dim mnu As New ToolStripMenuItem(frmCurrent.XMLFileName)
                    If (frmCurrent Is Me) Then
                        mnu.Text = String.Concat(mnu.Text, " (questa finestra)")
                    End If
                    ' Each window item carries that window's dataset and fills its own submenu of
                    ' tables when opened. If that window has no dataset, the Tag is Nothing and
                    ' its submenu lists windows again instead of tables.
                    mnu.Tag = frmCurrent.DataSource
                    AddHandler mnu.DropDownOpening, AddressOf Me.mnu_DropDownOpening
                    mnuFather.DropDownItems.Add(mnu)
                End If
            Next

        End If


        'Aggiunge il separatore di segmento
        Dim sep As New ToolStripSeparator
        ' Both extra items are inserted at index 0 after the list is built, so the final order is
        ' the reload item, then the separator, then the list.
        mnuFather.DropDownItems.Insert(0, sep)

        'Aggiunge l'opzione per ricaricare i componenti del menu
        Dim mnuRelaod As New ToolStripMenuItem("(Ricarica questo menu)")
        ' The reload item keeps its parent menu in Tag so mnuReload_Click can rebuild that same
        ' menu.
        mnuRelaod.Tag = mnuFather
        AddHandler mnuRelaod.Click, AddressOf Me.mnuReload_Click
        mnuFather.DropDownItems.Insert(0, mnuRelaod)


    End Sub

#End Region

#Region "Eventi"

    '-----------------------------------
    '---
    '--- Barra Principale
    '--- Menu File
    '---
    '-----------------------------------
    Private Sub buClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buClose.Click, mnuFileClose.Click
        Me.Close()
    End Sub


    Private Sub buOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOpen.Click, mnuFileOpen.Click
        ' Open returns False only after a caught error, so cancelling the dialog shows nothing.
        If Not Me.Open() Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub


    Private Sub buSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buSave.Click, mnuFileSave.Click
        ' Like Open, a cancelled dialog counts as success, so Display runs only after an
        ' exception.
        If Not Me.Save() Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub


    '-----------------------------------
    '---
    '--- Barra Principale
    '--- Menu Visuale
    '---
    '-----------------------------------
    Private Sub buFirstRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buFirstRec.Click, mnuViewFirstRecord.Click
        ' bsLocale has no source until a table is chosen, and mnuToolsEndEdit sets it back to
        ' Nothing; this guard makes navigation do nothing in those states.
        If (Me.bsLocale.DataSource IsNot Nothing) Then
            Me.bsLocale.MoveFirst()
        End If
    End Sub


    Private Sub buPrevRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buPrevRec.Click, mnuViewPrevRecord.Click
        If (Me.bsLocale.DataSource IsNot Nothing) Then
            Me.bsLocale.MovePrevious()
        End If
    End Sub

    Private Sub buNextRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buNextRec.Click, mnuViewNextRecord.Click
        If (Me.bsLocale.DataSource IsNot Nothing) Then
            Me.bsLocale.MoveNext()
        End If
    End Sub

    Private Sub buLastRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buLastRec.Click, mnuViewLastRecord.Click
        If (Me.bsLocale.DataSource IsNot Nothing) Then
            Me.bsLocale.MoveLast()
        End If
    End Sub


    '-----------------------------------
    '---
    '--- Barra Principale
    '--- Menu Operazioni
    '---
    '-----------------------------------
    Private Sub buAddRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buAddRecord.Click, mnuEditAddRecord.Click
        If (Me.bsLocale.DataSource IsNot Nothing) Then
            ' The new row stays pending in the binding source until it is committed, for example
            ' by moving to another record or by EndEdit.
            Me.bsLocale.AddNew()
        End If
    End Sub

    Private Sub buDelRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDelRecord.Click, mnuEditDelRecord.Click
        If (Me.bsLocale.DataSource IsNot Nothing) Then
            ' Removing through the binding source deletes the DataRowView. A row added since the
            ' last accept disappears at once; any other row stays in the table marked Deleted.
            Me.bsLocale.RemoveCurrent()
        End If
    End Sub

    Private Sub buClone_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buClone.ButtonClick
        ' mnuTable_Click leaves a target table in Tag. With one set, the main button copies the
        ' current record there again; with none, it opens the drop-down so the user can pick a
        ' target first.
        If (Me.buClone.Tag IsNot Nothing AndAlso TypeOf (Me.buClone.Tag) Is DataTable) Then
            If (Me.bsLocale.Current IsNot Nothing AndAlso TypeOf (Me.bsLocale.Current) Is DataRowView) Then
                Dim rigaOriginal As DataRow = CType(Me.bsLocale.Current, DataRowView).Row
                Dim tabDest As DataTable = CType(Me.buClone.Tag, DataTable)
                Me.CopyRowToTable(New DataRow() {rigaOriginal}, tabDest)
            End If
        Else
            Me.buClone.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' This handles the four fixed menus and also the window items that
    ''' priPopulateMenuWithDatasetOrTableList wires up, so every level fills itself when it opens.
    ''' </summary>
    Private Sub mnu_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewTableStructureFromExternal.DropDownOpening, mnuNewTableAllFromExternal.DropDownOpening, mnuCloneAllRecordsToExternal.DropDownOpening, mnuCloneCurrentRecordToExternal.DropDownOpening
        If (TypeOf (sender) Is ToolStripMenuItem) Then
            Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            Me.priPopulateMenuWithDatasetOrTableList(mnu)
        End If
    End Sub

    Private Sub mnuReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (TypeOf (sender) Is ToolStripMenuItem) Then
            Dim mnuSingola As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If (mnuSingola.Tag IsNot Nothing AndAlso TypeOf (mnuSingola.Tag) Is ToolStripMenuItem) Then
                Dim mnuGruppo As ToolStripMenuItem = CType(mnuSingola.Tag, ToolStripMenuItem)
                Me.priPopulateMenuWithDatasetOrTableList(mnuGruppo)
            End If
        End If
    End Sub

    Private Sub mnuTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (TypeOf (sender) Is ToolStripMenuItem) Then
            Dim mnuTabella As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' Going up two owners leads from the table item to its window item and then to the
            ' fixed menu, which tells which of the four operations was asked for. This depends on
            ' the two-level layout built by priPopulateMenuWithDatasetOrTableList.
            Dim mnuContenitore As ToolStripMenuItem = CType(mnuTabella.OwnerItem.OwnerItem, ToolStripMenuItem)

            If (mnuTabella.Tag IsNot Nothing AndAlso TypeOf (mnuTabella.Tag) Is DataTable) Then

                Dim dtTarget As DataTable = CType(mnuTabella.Tag, DataTable)

                ' The target is remembered whatever the operation, so buClone's main click later
                ' copies the current record to the last table chosen.
                Me.buClone.Tag = dtTarget

                Me.buClone.Text = BaseApp.GetStringFormat("Copia selezione su {0}", dtTarget.TableName)

                If (mnuContenitore Is Me.mnuCloneCurrentRecordToExternal) Then
                    'Richiesto di clonare il record attualmente selezionato
                    If (Me.bsLocale.Current IsNot Nothing AndAlso TypeOf (Me.bsLocale.Current) Is DataRowView) Then
                        Dim rigaOriginal As DataRow = CType(Me.bsLocale.Current, DataRowView).Row

                        Me.CopyRowToTable(New DataRow() {rigaOriginal}, dtTarget)
                    End If
                ElseIf (mnuContenitore Is Me.mnuCloneAllRecordsToExternal) Then
                    'Richiesto di clonare tutto il contenuto della tabella corrente
                    If (Me.comTabella.SelectedItem IsNot Nothing AndAlso TypeOf (Me.comTabella.SelectedItem) Is DataTable) Then
                        Dim tabOriginal As DataTable = CType(Me.comTabella.SelectedItem, DataTable)
                        ' Select with no arguments leaves out deleted rows, so only live rows are
                        ' copied to the target.
                        Dim righeOriginal() As DataRow = tabOriginal.Select

                        Me.CopyRowToTable(righeOriginal, dtTarget)
                    End If
                ElseIf (mnuContenitore Is Me.mnuNewTableStructureFromExternal) Then
                    ' The table from the other window serves only as a model; NewTableFromModel
                    ' adds the new table to this window's own dataset.
                    Me.NewTableFromModel(dtTarget, False)
                ElseIf (mnuContenitore Is Me.mnuNewTableAllFromExternal) Then
                    Me.NewTableFromModel(dtTarget, True)
                End If
            Else
                ' Clicking an item without a table clears the remembered target, so buClone's main
                ' click opens the drop-down again.
                Me.buClone.Text = BaseApp.GetStringFormat("Copia")
                Me.buClone.Tag = Nothing
            End If


        End If

    End Sub


    '-----------------------------------
    '---
    '--- Barra pulsanti operativi
    '---
    '-----------------------------------
    Private Sub mnuNewTableEmpty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewTableEmpty.Click
        ' Without a model the proposed name still comes from the selected table plus "Copia", but
        ' the new table is empty and has no columns.
        Me.NewTableFromModel(Nothing, False)
    End Sub


    Private Sub mnuNewTableAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewTableAll.Click
        If (Me.comTabella.SelectedItem IsNot Nothing AndAlso TypeOf (Me.comTabella.SelectedItem) Is DataTable) Then
            Dim dtTMP As DataTable = CType(Me.comTabella.SelectedItem, DataTable)
            Me.NewTableFromModel(dtTMP, True)
        End If
    End Sub

    Private Sub mnuNewTableStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewTableStructure.Click
        If (Me.comTabella.SelectedItem IsNot Nothing AndAlso TypeOf (Me.comTabella.SelectedItem) Is DataTable) Then
            Dim dtTMP As DataTable = CType(Me.comTabella.SelectedItem, DataTable)
            Me.NewTableFromModel(dtTMP, False)
        End If
    End Sub

    Private Sub mnuCloneCurrentRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloneCurrentRecord.Click
        If (Me.bsLocale.Current IsNot Nothing AndAlso TypeOf (Me.bsLocale.Current) Is DataRowView) Then
            Dim rigaOriginal As DataRow = CType(Me.bsLocale.Current, DataRowView).Row
            Dim tabDest As DataTable = Nothing
            ' Passing Nothing duplicates the current record inside its own table.
            Me.CopyRowToTable(New DataRow() {rigaOriginal}, tabDest)
        End If
    End Sub

    Private Sub mnuCloneAllRecords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloneAllRecords.Click
        If (Me.comTabella.SelectedItem IsNot Nothing AndAlso TypeOf (Me.comTabella.SelectedItem) Is DataTable) Then
            Dim tabOriginal As DataTable = CType(Me.comTabella.SelectedItem, DataTable)
            ' Deleted rows are left out, and every live row is appended again to its own table.
            Dim righeOriginal() As DataRow = tabOriginal.Select
            Dim tabDest As DataTable = Nothing
            Me.CopyRowToTable(righeOriginal, tabDest)
        End If
    End Sub

    Private Sub mnuToolsEndEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsEndEdit.Click
        ' Any pending edit is committed first, and then the binding is detached. The navigation,
        ' add and delete commands do nothing until a table is selected again.
        Me.bsLocale.EndEdit()
        Me.bsLocale.DataSource = Nothing
    End Sub


    Private Sub mnuToolsSetNull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsSetNull.Click
        If (Me.grd.CurrentCell IsNot Nothing) Then
            ' Every row that is not deleted is cleared in the column whose index matches the
            ' grid's current column index. Deleted rows are skipped because writing to them
            ' throws.
            Dim dtCurrent As DataTable = CType(Me.comTabella.ComboBox.SelectedItem, DataTable)
            Dim intColumn As Integer = Me.grd.CurrentCell.ColumnIndex

            For Each Row As DataRow In dtCurrent.Rows
                If (Row.RowState <> DataRowState.Deleted) Then
                    Row(intColumn) = Nothing
                End If
            Next

        End If
    End Sub

    Private Sub mnuToolsShowStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsShowStats.Click
        ' Each table adds one line such as "Lingue; col (3); row (12)", and the text is shown
        ' read-only in a dialog.
        Dim sb As New System.Text.StringBuilder(1024)

        For Each dt As DataTable In Me.DataSource.Tables
            sb.Append(dt.TableName)
            sb.Append("; col (")
            sb.Append(dt.Columns.Count)
            sb.Append("); row (")
            sb.Append(dt.Rows.Count)
            sb.Append(")")
            sb.AppendLine()
        Next

        Using frmShow As New frmMsgBoxExtraInfo
            frmShow.Info = sb.ToString
            frmShow.ReadOnlyInfo = True
            frmShow.ShowDialog()
        End Using
    End Sub


    '-----------------------------------
    '---
    '--- Controlli vari
    '---
    '-----------------------------------
    Private Sub comTabella_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comTabella.SelectedIndexChanged
        If (Me.DataSource IsNot Nothing) Then

            Dim dtCorrente As DataTable = CType(Me.comTabella.ComboBox.SelectedItem, DataTable)
            Me.comElemento.SelectedIndex = 0

            Me.grd.DataSource = Nothing
            Me.bsLocale.DataSource = Me.DataSource
            Me.bsLocale.DataMember = dtCorrente.TableName
            Me.grd.AutoGenerateColumns = True
            Me.grd.DataSource = Me.bsLocale
        End If
    End Sub

    Private Sub comElemento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comElemento.SelectedIndexChanged
        ' AndAlso keeps priUpdatePro from running when there is no dataset or in the designer; it
        ' is called only when the first two tests pass.
        If (Me.DataSource IsNot Nothing AndAlso Not BaseApp.DesignMode AndAlso Not Me.priUpdatePro()) Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub grd_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grd.CurrentCellChanged
        ' Each move of the current cell refreshes the property grid, so the column, row or value
        ' cases always show the cell under the cursor.
        If (Me.DataSource IsNot Nothing AndAlso Not BaseApp.DesignMode AndAlso Not Me.priUpdatePro()) Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub bsLocale_PositionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsLocale.PositionChanged
        Try
            ' Position is zero-based, so the first record shows as 0 while the total shows the
            ' full count.
            Me.labCurrentRecord.Text = CType(Me.bsLocale.Position, String)
            Me.labTotalRecords.Text = CType(Me.bsLocale.Count, String)
            'RowState
            If (Me.bsLocale.Current IsNot Nothing) Then
                Dim oDataRowTMP As DataRow = Nothing
                If (TypeOf (Me.bsLocale.Current) Is DataRowView) Then
                    oDataRowTMP = CType(CType(Me.bsLocale.Current, DataRowView).Row, DataRow)
                ElseIf (TypeOf (Me.bsLocale.Current) Is DataRow) Then
                    oDataRowTMP = CType(Me.bsLocale.Current, DataRow)
                End If

                If (oDataRowTMP IsNot Nothing) Then
                    Me.labRowState.Text = oDataRowTMP.RowState.ToString
                Else
                    Me.labRowState.Text = "<none>"
                End If
            Else
                Me.labRowState.Text = "<none>"
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub buEditor_Click(sender As Object, e As EventArgs) Handles buEditor.Click
        Using frmEdit As New Jallavik.Framework.UI.RTF.frmEditor
            ' The text box content is passed in as RTF. Only an OK result writes the edited RTF
            ' back, and in the column case the binding then carries it into the cell.
            frmEdit.Rtf = Me.txtEditor.Text
            If (frmEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                Me.txtEditor.Text = frmEdit.Rtf
            End If
        End Using
    End Sub

    Private Sub frmEditorRisorse_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both dialogs share the same filter list and start on index 2, so by default Open and
        ' Save both take their plain XML branch.
        Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("CEM")
        Me.diaOpen.FilterIndex = 2         'XML (con formattazione)

        Me.diaSave.Filter = BaseApp.Current.GetDialogFilter("CEM")
        Me.diaSave.FilterIndex = 2        'XML (con formattazione)

        Me.diaSave.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments

        ' The form always starts read-only at load. A ReadOnly value set before the form is shown
        ' is overwritten here, so editing has to be enabled after Load has run.
        Me.ReadOnly = True

        Me.WindowState = FormWindowState.Maximized
    End Sub

#End Region

#Region "Costruttore"

    ''' <summary>
    ''' Costruttore
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me.InitializeComponent()

        ' The font adjustment is skipped in the designer, so it applies only at run time.
        If Not (BaseApp.DesignMode) Then
            BaseApp.FixDefaultFont(Me.Controls)
        End If
    End Sub

#End Region

End Class
End Namespace
