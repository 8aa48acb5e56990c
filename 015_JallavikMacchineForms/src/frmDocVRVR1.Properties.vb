Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.Core
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Framework.ExceptionHandler
Imports Jallavik.Macchine.Forms.UI.Trees
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core.Export.Generics
Imports Jallavik.Macchine.Core.Export.RTF
Imports Jallavik.Framework.UI.Modal
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Core.Layout
Imports Jallavik.Macchine.Core.Layout.Spaziature
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Docker = Jallavik.Framework.UI.DockingSuite.Docking

Partial Public Class frmDocVRVR1
    Inherits frmDocVR
    Implements IWinManagerReferenceWindow
    Implements ISupportsEditExtended
    Implements IWinManagerReferenceSelection(Of docFTVRSchedaARRow)

#Region " Campi "

#End Region ' Campi

#Region " Proprietà "

    ''' <summary>
    ''' Configuration is read only while iPictureMaxSizeByte is negative, and the current user's
    ''' value takes priority over the system user's. If both values are missing or non-numeric, the
    ''' result is Integer.MaxValue, so no practical limit applies. For example, an empty
    ''' current-user value and a system value of "500000" caches 500000.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property PictureMaxSizeByte As Integer
        Get
            Try
                If iPictureMaxSizeByte < 0 Then
                    Dim strConfigValue As String = clUtente.CurrentUser.Configurazione("CEM41C.docFTASSchedaVR.Immagini.Max.Byte")
                    If Not String.IsNullOrEmpty(strConfigValue) AndAlso IsNumeric(strConfigValue) Then
                        ' IsNumeric also accepts strings that CInt cannot fit into an Integer,
                        ' such as "3000000000". CInt then throws and control ends in the Catch
                        ' below. CInt rounds decimal strings to even, so "2.5" becomes 2.
                        iPictureMaxSizeByte = CInt(strConfigValue)
                    Else
                        strConfigValue = clUtente.SystemUser.Configurazione("CEM41C.docFTASSchedaVR.Immagini.Max.Byte")
                        If Not String.IsNullOrEmpty(strConfigValue) AndAlso IsNumeric(strConfigValue) Then
                            iPictureMaxSizeByte = CInt(strConfigValue)
                        Else
                            iPictureMaxSizeByte = Integer.MaxValue
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Integer.MinValue stays negative, so the next read tries configuration again;
                ' only this call returns MinValue.
                iPictureMaxSizeByte = Integer.MinValue
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return iPictureMaxSizeByte

        End Get
    End Property

    ''' <summary>
    ''' Uses the same current-user then system-user lookup as PictureMaxSizeByte, falling back to 4.
    ''' A configured negative number such as "-1" is cached but is still negative, so configuration
    ''' is read again on every access and -1 is returned.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PictureMaxCount As Integer
        Get
            Const COST_DEFAULT_COUNT As Integer = 4
            Dim intReturnValue As Integer = COST_DEFAULT_COUNT
            Try
                If iPictureMaxCount < 0 Then
                    Dim strConfigValue As String = clUtente.CurrentUser.Configurazione("CEM48B.docFTVRSchedaARCampo.Immagini.Max.Count")
                    If Not String.IsNullOrEmpty(strConfigValue) AndAlso IsNumeric(strConfigValue) Then
                        iPictureMaxCount = CInt(strConfigValue)
                    Else
                        strConfigValue = clUtente.SystemUser.Configurazione("CEM48B.docFTVRSchedaARCampo.Immagini.Max.Count")
                        If Not String.IsNullOrEmpty(strConfigValue) AndAlso IsNumeric(strConfigValue) Then
                            iPictureMaxCount = CInt(strConfigValue)
                        Else
                            iPictureMaxCount = COST_DEFAULT_COUNT
                        End If
                    End If
                End If
            Catch ex As Exception
                iPictureMaxCount = COST_DEFAULT_COUNT
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' Copying the cache in Finally makes both the normal path and the exception path
                ' (where the cache was reset to 4) return the cached value.
                intReturnValue = iPictureMaxCount
            End Try

            Return intReturnValue

        End Get
    End Property

    ''' <summary>
    ''' The cache works as three states: negative means unread, 0 means False, and Integer.MaxValue
    ''' means True. Any non-empty value under the ".False" key in either user's configuration
    ''' disables repositioning. The value itself is not parsed, so even "0" turns the feature off.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean
        Get
            Const COST_DEFAULT_VALUE As Boolean = True
            Dim boolReturnValue As Boolean = COST_DEFAULT_VALUE
            Try
                If iRepositionEditingControlOnValueChange < 0 Then
                    If Not String.IsNullOrEmpty(clUtente.CurrentUser.Configurazione("CEM4221100.Editor.RepositionEditingControlOnValueChange.False")) Then
                        iRepositionEditingControlOnValueChange = 0
                    ElseIf Not String.IsNullOrEmpty(clUtente.SystemUser.Configurazione("CEM4221100.Editor.RepositionEditingControlOnValueChange.False")) Then
                        iRepositionEditingControlOnValueChange = 0
                    Else
                        iRepositionEditingControlOnValueChange = Integer.MaxValue
                    End If
                End If
            Catch ex As Exception
                ' After a failure the default True is cached and configuration is not read again.
                iRepositionEditingControlOnValueChange = Integer.MaxValue
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' Maps the cached state to the result: 0 gives False and any positive value gives
                ' True.
                If iRepositionEditingControlOnValueChange >= 0 Then
                    boolReturnValue = iRepositionEditingControlOnValueChange > 0
                End If
            End Try

            Return boolReturnValue

        End Get
    End Property

    ''' <summary>
    ''' The setter is protected and writes the count into panSchedeNonEsaminate, hiding the panel at
    ''' zero or below. priNewSchedaOrEdit decrements this count by one each time it creates a scheda
    ''' with an applicability of 1 or 255.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property SchedeNonEsaminate As Integer
        Get
            Return iSchedeNonEsaminate
        End Get
        Protected Set(value As Integer)
            iSchedeNonEsaminate = value
            ' While the panel does not exist, the value is only stored; this setter does not
            ' refresh the panel later.
            If (panSchedeNonEsaminate IsNot Nothing) Then
                ' The Integer is converted implicitly to its decimal text for the panel.
                panSchedeNonEsaminate.Text = value
                panSchedeNonEsaminate.Visible = (value > 0)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Mirrors the count into panSchedeNonApplicabili. priNewSchedaOrEdit increments it when it
    ''' creates a scheda with applicability 255.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property SchedeNonApplicabili As Integer
        Get
            Return iSchedeNonApplicabili
        End Get
        Protected Set(value As Integer)
            iSchedeNonApplicabili = value
            If (panSchedeNonApplicabili IsNot Nothing) Then
                panSchedeNonApplicabili.Text = value
                panSchedeNonApplicabili.Visible = (value > 0)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Mirrors the count into panSchedeApplicabili. It is incremented for a new scheda with
    ''' applicability 1 whose conformity is left unset (byCon 0).
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property SchedeApplicabili As Integer
        Get
            Return iSchedeApplicabili
        End Get
        Protected Set(value As Integer)
            iSchedeApplicabili = value
            If (panSchedeApplicabili IsNot Nothing) Then
                panSchedeApplicabili.Text = value
                panSchedeApplicabili.Visible = (value > 0)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Mirrors the count into panSchedeConformi. It is incremented for a new scheda with
    ''' applicability 1 and byCon 1.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property SchedeConformi As Integer
        Get
            Return iSchedeConformi
        End Get
        Protected Set(value As Integer)
            iSchedeConformi = value
            If (panSchedeConformi IsNot Nothing) Then
                panSchedeConformi.Text = value
                panSchedeConformi.Visible = (value > 0)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Mirrors the count into panSchedeNonConformi. It is incremented for a new scheda with
    ''' applicability 1 and byCon 255.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property SchedeNonConformi As Integer
        Get
            Return iSchedeNonConformi
        End Get
        Protected Set(value As Integer)
            iSchedeNonConformi = value
            If (panSchedeNonConformi IsNot Nothing) Then
                panSchedeNonConformi.Text = value
                panSchedeNonConformi.Visible = (value > 0)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Mirrors the count into panSchedeSelezionate, with the same visibility rule as the other
    ''' counters.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property SchedeSelezionate As Integer
        Get
            Return iSchedeSelezionate
        End Get
        Protected Set(value As Integer)
            iSchedeSelezionate = value
            If (panSchedeSelezionate IsNot Nothing) Then
                panSchedeSelezionate.Text = value
                panSchedeSelezionate.Visible = (value > 0)
            End If

        End Set
    End Property

#Region " Interazione tra moduli "

    ''' <summary>
    ''' Reading ToolWindowDocumentDebugger may open the tool window first. If opening fails, the
    ''' property returns Nothing and the table is not shown anywhere.
    ''' </summary>
    Public Sub ShowToolWindowDocumentDebugger(tableResults As DataTable)
        Dim tool As IWinManagerToolWindow = ToolWindowDocumentDebugger
        If tool IsNot Nothing Then
            tool.ShowItem(tableResults)
        End If

    End Sub

#End Region ' Interazione tra moduli

#Region " RTF "

    ''' <summary>
    ''' One generator is created per form instance on first use and then reused.
    ''' </summary>
    Protected ReadOnly Property RTFGenerator As clVRSchedaARPreviewRTF(Of docFTVRSchedaARRow)
        Get
            If (cRTFGenerator Is Nothing) Then
                cRTFGenerator = New clVRSchedaARPreviewRTF(Of docFTVRSchedaARRow)()
            End If
            Return cRTFGenerator

        End Get
    End Property

    ''' <summary>
    ''' The BLOB manager is created on first access and kept for the lifetime of the form.
    ''' </summary>
    Protected Overrides ReadOnly Property Blob As clBLOBMan
        Get
            If (cBlob Is Nothing) Then
                cBlob = New clBLOBMan()
            End If
            Return cBlob

        End Get
    End Property

    ''' <summary>
    ''' Counts relRTFAllegato rows whose GUIDP_RTFField matches the GUID, using a DataTable.Select
    ''' filter. Guid.ToString gives only hex digits and hyphens, so the quoted literal needs no
    ''' escaping. No match gives 0. Any failure, such as ConsumerDataSource not being a
    ''' cemfuDataSet, also gives 0 and is not logged.
    ''' </summary>
    Protected Overrides ReadOnly Property ImagesCountForGuid(gGUIDField As Guid) As Integer
        Get
            Const COST_DEFAULT_VALUE As Integer = 0
            Dim intReturnValue As Integer = COST_DEFAULT_VALUE
            Try
                Dim LocalCemfuDS As cemfuDataSet = DirectCast(ConsumerDataSource, cemfuDataSet)
                Dim mySelect As String = String.Format(" GUIDP_RTFField = '{0}' ", gGUIDField.ToString())
                Dim myChildRows() As relRTFAllegatoRow = Nothing
                myChildRows = DirectCast(LocalCemfuDS.relRTFAllegato.Select(mySelect), relRTFAllegatoRow())
                If (myChildRows IsNot Nothing) AndAlso (myChildRows.Length > 0) Then
                    intReturnValue = myChildRows.Length
                End If
            Catch ex As Exception
                intReturnValue = COST_DEFAULT_VALUE
            End Try
            Return intReturnValue

        End Get
    End Property

#End Region ' RTF

#Region " Riporto BackGround "

    ''' <summary>
    ''' The data object is created once through the factory, under the name "docFTVRSchedaAR".
    ''' </summary>
    Protected Overrides ReadOnly Property BackGroundARDataObject As IDataObject(Of DataSet)
        Get
            If (doBackGroundARDataObject Is Nothing) Then
                doBackGroundARDataObject = factory.Create(Of DataSet)("docFTVRSchedaAR")
            End If
            Return doBackGroundARDataObject

        End Get
    End Property

    ''' <summary>
    ''' Builds the "FillBackGroundAR" command once, rooted at docFTVRSchedaAR, and loads the listed
    ''' child tables in the same fill.
    ''' </summary>
    Protected Overrides ReadOnly Property BackGroundARFillCommand As DataObjectCommand
        Get
            If (cmdBackGroundARFillCommand Is Nothing) Then
                cmdBackGroundARFillCommand = New DataObjectCommand(
                    "FillBackGroundAR",
                    Nothing,
                    "docFTVRSchedaAR"
                    )
                cmdBackGroundARFillCommand.ChildTables.Add("docFTVRSchedaARCampo")
                cmdBackGroundARFillCommand.ChildTables.Add("relARCampoCartello")
                cmdBackGroundARFillCommand.ChildTables.Add("relARCampoNorma")
                cmdBackGroundARFillCommand.ChildTables.Add("relARCampoPericolo")
                cmdBackGroundARFillCommand.ChildTables.Add("relARCampoRequisito")
                cmdBackGroundARFillCommand.ChildTables.Add("Norma")
                cmdBackGroundARFillCommand.ChildTables.Add("Requisito")
                cmdBackGroundARFillCommand.ChildTables.Add("norCartello")
                cmdBackGroundARFillCommand.ChildTables.Add("relRTFAllegato")
                cmdBackGroundARFillCommand.ChildTables.Add("fraBLOB")
                ' This configuration entry applies only to the fraBLOB child's load parameters.
                cmdBackGroundARFillCommand.LoadParameters("fraBLOB").Configuration("Lite") = "LITE"
                cmdBackGroundARFillCommand.ChildTables.Add("Statistiche")
                ' The parameters keyed by String.Empty stop the fill from clearing tables first.
                ' LoadOption.PreserveChanges keeps current values of rows already in the dataset
                ' and updates only their original values, so pending edits survive a background
                ' reload.
                cmdBackGroundARFillCommand.LoadParameters(String.Empty).ClearBeforeFill = False
                cmdBackGroundARFillCommand.LoadParameters(String.Empty).FillLoadOption = LoadOption.PreserveChanges
            End If
            Return cmdBackGroundARFillCommand

        End Get
    End Property

#End Region ' Riporto BackGround

#Region " ToolWindows "

    ''' <summary>
    ''' The tool window is opened on the first get through the FormManager's OpenToolLegacy. If this
    ''' form is docked as a document, the window docks left at a 0.3 proportion aligned right;
    ''' otherwise it uses left auto-hide. If OpenToolLegacy returns False, the field stays Nothing
    ''' and the next get tries again.
    ''' </summary>
    Protected Overridable Property ToolWindowDocumentDebugger As IWinManagerToolWindow
        Get
            If (frmToolWindowDocumentDebugger Is Nothing) Then
                Dim optionDocDebugger As New OpenToolFormEventArgs(Me, "DocumentDebugger")
                If (Me.DockState = Docker.DockState.Document) Then
                    optionDocDebugger.OptionalDockState = Docker.DockState.DockLeft
                    optionDocDebugger.OptionalAlignmentProportion = 0.3
                    optionDocDebugger.OptionalAlignment = Docker.DockAlignment.Right
                Else
                    optionDocDebugger.OptionalDockState = Docker.DockState.DockLeftAutoHide
                End If
                With Jallavik.Framework.UI.FormManager.FormManager(Of Jallavik.Macchine.Core.WinManager.WinManager).Current
                    If .OpenToolLegacy(optionDocDebugger) Then
                        frmToolWindowDocumentDebugger = optionDocDebugger.ToolWindow
                    End If
                End With
            End If
            Return frmToolWindowDocumentDebugger
        End Get
        Set(value As IWinManagerToolWindow)
            ' Any existing window is closed with Close(True) before the new value is stored, so
            ' assigning Nothing closes the debugger.
            If (frmToolWindowDocumentDebugger IsNot Nothing) Then
                frmToolWindowDocumentDebugger.Close(True)
                frmToolWindowDocumentDebugger = Nothing
            End If
            frmToolWindowDocumentDebugger = value
        End Set
    End Property

#End Region ' ToolWindows

#End Region ' Proprietà

#Region " Metodi "

#Region " Schede AR "

    ''' <summary>
    ''' Works on the requisito selected in tvStruttura. Having no selected node, no row, or a row
    ''' whose Tipo is "CAP" raises event 14111 offset by iErrorCodeIncrement and returns Nothing.
    ''' </summary>
    Private Function priNewSchedaOrEdit(ByVal byApp As Byte) As docFTVRSchedaRow
        Dim rowScheda As docFTVRSchedaRow = Nothing
        Dim tmpNode As BaseNode = tvStruttura.SelectedNode
        If (tmpNode IsNot Nothing AndAlso tmpNode.CurrentRow IsNot Nothing AndAlso tmpNode.CurrentRow("Tipo") <> "CAP") Then
            rowScheda = priNewSchedaOrEdit(DirectCast(tmpNode.CurrentRow, RequisitoRow), byApp)
            If rowScheda IsNot Nothing Then
                ' When the backing fields already hold this requisito or the returned scheda, they
                ' are cleared so the assignment below starts from an empty selection rather than
                ' the same row.
                If ((SelectedRequisito Is tmpNode.CurrentRow)) Then
                    rowSelectedRequisito = Nothing
                End If
                If ((SelectedCard Is rowScheda)) Then
                    rowSelectedCard = Nothing
                End If
                SelectedRequisito = DirectCast(tmpNode.CurrentRow, RequisitoRow)
            End If
        Else
            BaseApp.Current.EventMan.Generate(14111 + iErrorCodeIncrement)
        End If
        Return rowScheda

    End Function

    ''' <summary>
    ''' Passes byCon 0, so an applicable scheda is left with a null Conforme.
    ''' </summary>
    Private Function priNewSchedaOrEdit(ByVal rowRequisito As RequisitoRow, ByVal byApp As Byte) As docFTVRSchedaRow
        Return priNewSchedaOrEdit(rowRequisito, byApp, 0)

    End Function

    ''' <summary>
    ''' byApp 1 means applicable and uses byCon: 0 sets Conforme to null, 1 sets it to 1, and 255
    ''' sets it to 255. byApp 255 counts as not applicable and forces Conforme to null on existing
    ''' rows. byApp 0 changes no counter and never adds an AR card.
    ''' </summary>
    Private Function priNewSchedaOrEdit(ByVal rowRequisito As RequisitoRow, ByVal byApp As Byte, ByVal byCon As Byte) As docFTVRSchedaRow
        Dim rowScheda As docFTVRSchedaRow = Nothing
        Try
            Dim LocalCemfuDS As cemfuDataSet = DirectCast(ConsumerDataSource, cemfuDataSet)
            ' The tuple returned by priLoadRequisitoSchede supplies, in Item2, the schede linked
            ' to the requisito and, in Item3, their AR cards; a Nothing tuple takes the create
            ' path.
            Dim super As Tuple(Of relVRSchedaRequisitoRow(), docFTVRSchedaRow(), docFTVRSchedaARRow()) = priLoadRequisitoSchede(rowRequisito)
            Dim schede() As docFTVRSchedaRow = If(super IsNot Nothing, super.Item2, Nothing)
            Dim ars() As docFTVRSchedaARRow = If(super IsNot Nothing, super.Item3, Nothing)
            Dim shouldAddAR As Boolean = False
            'Se la scheda esiste la adeguo
            If schede IsNot Nothing AndAlso schede.Length > 0 Then
                ' Every linked scheda is updated but only the first is returned. The status
                ' counters are not changed on this path.
                For Each rs As docFTVRSchedaRow In schede
                    If rowScheda Is Nothing Then
                        rowScheda = rs
                    End If
                    rs.Applicabile = byApp
                    If byApp = 1 Then
                        If (byCon = 0) Then
                            rs.SetConformeNull()
                        ElseIf (byCon = 1) Then
                            rs.Conforme = 1
                        ElseIf (byCon = 255) Then
                            rs.Conforme = 255
                        End If
                    Else
                        rs.SetConformeNull()
                    End If
                    rs.dtScheda = Now
                Next
            Else
                'Altrimenti creo una nuova scheda che mi serve da quello che ho letto
                Dim guidNuovaScheda As Guid = Guid.NewGuid()
                ' Empty default firma or mansione values are stored as nulls rather than as empty
                ' strings.
                Dim strFirma As String = priGetDefaultFirma()
                Dim strMansione As String = priGetDefaultMansione()
                rowScheda = LocalCemfuDS.docFTVRScheda.NewdocFTVRSchedaRow
                rowScheda.GUID = guidNuovaScheda
                ' The scheda belongs to SelectedVR2 when one is selected, and otherwise to the
                ' document in Parameters.ObjectGUID.
                rowScheda.GUIDP_DOC = If(SelectedVR2 Is Nothing, Parameters.ObjectGUID, SelectedVR2.GUID)
                rowScheda.Tipo = Me.Tipo
                rowScheda.Applicabile = byApp
                If byApp = 1 Then
                    If (byCon = 0) Then
                        rowScheda.SetConformeNull()
                        SchedeApplicabili = SchedeApplicabili + 1
                    ElseIf (byCon = 1) Then
                        rowScheda.Conforme = 1
                        SchedeConformi = SchedeConformi + 1
                    ElseIf (byCon = 255) Then
                        rowScheda.Conforme = 255
                        SchedeNonConformi = SchedeNonConformi + 1
                    End If
                    ' A new scheda moves one unit out of SchedeNonEsaminate into its bucket. For
                    ' example, byApp 1 with byCon 255 gives SchedeNonConformi +1 and
                    ' SchedeNonEsaminate -1.
                    SchedeNonEsaminate = SchedeNonEsaminate - 1
                ElseIf byApp = 255 Then
                    SchedeNonApplicabili = SchedeNonApplicabili + 1
                    SchedeNonEsaminate = SchedeNonEsaminate - 1
                End If
                rowScheda.dtScheda = Now
                If Not String.IsNullOrEmpty(strFirma) Then
                    rowScheda.Firma = strFirma
                Else
                    rowScheda.SetFirmaNull()
                End If
                If Not String.IsNullOrEmpty(strMansione) Then
                    rowScheda.Mansione = strMansione
                Else
                    rowScheda.SetMansioneNull()
                End If
                rowScheda.SetNoteNull()
                ' The scheda row is added before the link row, which references its new GUID.
                LocalCemfuDS.docFTVRScheda.AdddocFTVRSchedaRow(rowScheda)
                Dim rowRS As relVRSchedaRequisitoRow = LocalCemfuDS.relVRSchedaRequisito.NewrelVRSchedaRequisitoRow
                rowRS.GUIDP_VRScheda = guidNuovaScheda
                rowRS.GUID_Requisito = rowRequisito.GUID
                LocalCemfuDS.relVRSchedaRequisito.AddrelVRSchedaRequisitoRow(rowRS)
            End If
            ' Revisione codes are byApp as two hex digits, so 1 gives "01" and 255 gives "FF". An
            ' AR is added when none exist, or when no existing AR has the same code. For example,
            ' re-marking applicable with an "01" card already present adds nothing.
            If byApp <> 0 Then
                Dim strRevisione As String = String.Empty
                If ars IsNot Nothing AndAlso ars.Length > 0 Then
                    strRevisione = String.Format("{0:X2}", byApp)
                    shouldAddAR = True
                    For Each ar As docFTVRSchedaARRow In ars
                        If Not ar.IsRevisioneNull AndAlso (ar.Revisione = strRevisione) Then
                            shouldAddAR = False
                            Exit For
                        End If
                    Next
                Else
                    shouldAddAR = True
                End If

            End If
            'aggiungo solo se non è unchecked 
            If shouldAddAR Then
                ' The card is added to the first scheda only, which is the one returned.
                priNewSchedaAR(rowScheda)
            End If
        Catch ex As Exception
            ' On any failure Nothing is returned and the exception is logged. Rows added and
            ' counters changed before the failure are not rolled back.
            rowScheda = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return rowScheda

    End Function

#End Region ' Schede AR

#End Region ' Metodi

End Class
