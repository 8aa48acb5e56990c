' Supplies the state and helpers behind a document form whose entries are hazard rows kept as a
' nested-set tree (NodoSX/NodoDX bounds) and assessment cards linked to each hazard.
' Configuration-driven settings are resolved once and cached in fields where a negative value
' means "not read yet". Counter properties push each new value into a status panel. The RTF
' generator, BLOB manager, background data object, fill command and debugger tool window are all
' created on first read. priNewPericolo shifts existing bounds and then appends new hazard rows.
' priNewSchedaOrEdit updates or creates the cards for a hazard, adjusts the counters and may add
' an AR card through priNewSchedaAR.
Option Explicit On

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Logger
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.Ribbon
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.Sharp.Docking
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Data
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.UI.Bars
Imports Jallavik.Macchine.Core.UI.Controls
Imports Jallavik.Macchine.Core.UI.Forms
Imports Jallavik.Macchine.Core.UI.Menu
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.Export.RTF
Imports Jallavik.Macchine.Core.Export.Office
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Core.WinManager.Extensions
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Attributes
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.Data
Imports Jallavik.Macchine.Forms.UI.Trees
Imports Jallavik.Macchine.Forms.UI.Bars
Imports Any = System.Object
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Consumers
Imports Jallavik.Macchine.Core.WinManager.Interfaces.Office
Imports Jallavik.Macchine.Core.WinManager.Extensions.Office
Imports Jallavik.Macchine.Core.WinManager.Extensions.CommandBars
Imports Jallavik.Macchine.Core.WinManager.Extensions.DocumentGridLike


Partial Public Class frmDocVRVR2
    Inherits frmDocVR
    Implements ISupportsEditExtended
    Implements IWinManagerReferenceWindow
    Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

#Region " FIELDS "

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Maximum picture count, resolved on the first read and cached in iPictureMaxCount, where a
    ''' negative value means unresolved. The current user's configuration wins, then the system
    ''' user's, then the default of 4. A value counts only when it is non-empty and passes
    ''' IsNumeric; otherwise lookup falls through to the next source.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PictureMaxCount() As Integer
        Get
            Const DEFAULT_PICTURES_MAX_COUNT As Integer = 4
            ' Configuration key looked up in both the current user's and the system user's
            ' settings.
            Const CONF_PICTURES_MAX_COUNT As String = "CEM48B.docFTVRSchedaARCampo.Immagini.Max.Count"

            Dim Result As Integer = DEFAULT_PICTURES_MAX_COUNT
            Try
                If (iPictureMaxCount < 0) Then
                    Dim sConfValue As String = clUtente.CurrentUser.Configurazione(CONF_PICTURES_MAX_COUNT)
                    ' CInt rounds numeric text, so "2.5" becomes 2 by banker's rounding. A
                    ' configured negative number keeps the field negative, so the lookup runs
                    ' again on the next read and that negative number is returned.
                    If (Not String.IsNullOrEmpty(sConfValue) AndAlso IsNumeric(sConfValue)) Then
                        iPictureMaxCount = CInt(sConfValue)
                    Else
                        sConfValue = clUtente.SystemUser.Configurazione(CONF_PICTURES_MAX_COUNT)
                        If (Not String.IsNullOrEmpty(sConfValue) AndAlso IsNumeric(sConfValue)) Then
                            iPictureMaxCount = CInt(sConfValue)
                        Else
                            iPictureMaxCount = DEFAULT_PICTURES_MAX_COUNT
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Text that IsNumeric accepts but that does not fit an Integer, such as "1e12",
                ' makes CInt throw. The result is then the default of 4, and the exception is
                ' logged.
                iPictureMaxCount = DEFAULT_PICTURES_MAX_COUNT
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' The Finally block always copies the cached field, so the initial value of Result
                ' is always overwritten.
                Result = iPictureMaxCount
            End Try

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Boolean setting stored in an Integer field with three states: negative means not read yet, 0
    ''' means False, and Int32.MaxValue means True. It is True unless the current or system user has
    ''' any non-empty value under the "False" key. The content of that value is ignored, so even "0"
    ''' disables repositioning.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean
        Get
            Const DEFAULT_VALUE As Boolean = True
            Const CONF_NAME_FALSE As String = "CEM4221100.Editor.RepositionEditingControlOnValueChange.False"

            Dim Result As Boolean = DEFAULT_VALUE
            Try
                If (iRepositionEditingControlOnValueChange < 0) Then
                    If (Not String.IsNullOrEmpty(clUtente.CurrentUser.Configurazione(CONF_NAME_FALSE))) Then
                        iRepositionEditingControlOnValueChange = 0
                    ElseIf (Not String.IsNullOrEmpty(clUtente.SystemUser.Configurazione(CONF_NAME_FALSE))) Then
                        iRepositionEditingControlOnValueChange = 0
                    Else
                        iRepositionEditingControlOnValueChange = Int32.MaxValue
                    End If
                End If
            Catch ex As Exception
                iRepositionEditingControlOnValueChange = Int32.MaxValue
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' Applied only to a resolved state. If the field is still negative, the default
                ' True is returned.
                If (iRepositionEditingControlOnValueChange >= 0) Then Result = (iRepositionEditingControlOnValueChange > 0)
            End Try

            Return Result
        End Get
    End Property


    ''' <summary>
    ''' Card counters share one pattern: the setter stores the value and, when the panel exists,
    ''' shows the number and hides the panel at zero or below. When the panel is Nothing, only the
    ''' field changes. priNewSchedaOrEdit decrements this counter each time it creates a card marked
    ''' applicable (1) or not applicable (255).
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SchedeNonEsaminate() As Integer
        Get
            Return iSchedeNonEsaminate
        End Get
        Protected Set(ByVal value As Integer)
            iSchedeNonEsaminate = value
            If (panSchedeNonEsaminate IsNot Nothing) Then
                panSchedeNonEsaminate.Text = CStr(value)
                panSchedeNonEsaminate.Visible = (value > 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Incremented when a new card is created with Applicabile = 255.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SchedeNonApplicabili() As Integer
        Get
            Return iSchedeNonApplicabili
        End Get
        Protected Set(ByVal value As Integer)
            iSchedeNonApplicabili = value
            If (panSchedeNonApplicabili IsNot Nothing) Then
                panSchedeNonApplicabili.Text = CStr(value)
                panSchedeNonApplicabili.Visible = (value > 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Incremented when a new card is created as applicable with no conformity value (byCon = 0).
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SchedeApplicabili() As Integer
        Get
            Return iSchedeApplicabili
        End Get
        Protected Set(ByVal value As Integer)
            iSchedeApplicabili = value
            If (panSchedeApplicabili IsNot Nothing) Then
                panSchedeApplicabili.Text = CStr(value)
                panSchedeApplicabili.Visible = (value > 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Incremented when a new card is created as applicable with Conforme = 1.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SchedeConformi() As Integer
        Get
            Return iSchedeConformi
        End Get
        Protected Set(ByVal value As Integer)
            iSchedeConformi = value
            If (panSchedeConformi IsNot Nothing) Then
                panSchedeConformi.Text = CStr(value)
                panSchedeConformi.Visible = (value > 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Incremented when a new card is created as applicable with Conforme = 255.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SchedeNonConformi() As Integer
        Get
            Return iSchedeNonConformi
        End Get
        Protected Set(ByVal value As Integer)
            iSchedeNonConformi = value
            If (panSchedeNonConformi IsNot Nothing) Then
                panSchedeNonConformi.Text = CStr(value)
                panSchedeNonConformi.Visible = (value > 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern of field plus panel as the other counters. The code here does not
    ''' change it.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SchedeSelezionate() As Integer
        Get
            Return iSchedeSelezionate
        End Get
        Protected Set(ByVal value As Integer)
            iSchedeSelezionate = value
            If (panSchedeSelezionate IsNot Nothing) Then
                panSchedeSelezionate.Text = CStr(value)
                panSchedeSelezionate.Visible = (value > 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading ToolWindowDocumentDebugger may open the window first. If opening fails, the property
    ''' yields Nothing and the table is not shown.
    ''' </summary>
    Public Sub ShowToolWindowDocumentDebugger(ByVal tableResults As DataTable)
        Dim toolWindow As IWinManagerToolWindow = Me.ToolWindowDocumentDebugger
        If (toolWindow IsNot Nothing) Then toolWindow.ShowItem(tableResults)
    End Sub

#Region " ** ToolWindowDocumentDebugger ** "

    ''' <summary>
    ''' The getter opens the tool window on first need and caches it. If OpenToolLegacy does not
    ''' return True, the field stays Nothing and the next read tries again. The setter closes any
    ''' cached window with Close(True) before storing the new one, so assigning Nothing closes the
    ''' current window and forgets it.
    ''' </summary>
    Protected Overridable Property ToolWindowDocumentDebugger() As IWinManagerToolWindow

        Get
            If (frmToolWindowDocumentDebugger Is Nothing) Then
                Dim openToolArgs As New Jallavik.Macchine.Core.WinManager.Events.OpenToolFormEventArgs(Me, "DocumentDebugger")
                ' A form auto-hidden at the bottom gets the debugger docked below it, taking a 0.3
                ' proportion. In any other dock state, the debugger opens as a document tab.
                If (Me.DockState = Jallavik.Framework.UI.DockingSuite.Docking.DockState.DockBottomAutoHide) Then
                    openToolArgs.OptionalDockState = Jallavik.Framework.UI.DockingSuite.Docking.DockState.DockBottom
                    openToolArgs.OptionalAlignmentProportion = 0.3
                    openToolArgs.OptionalAlignment = Jallavik.Framework.UI.DockingSuite.Docking.DockAlignment.Bottom
                Else
                    openToolArgs.OptionalDockState = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Document
                End If
                If (Jallavik.Macchine.Core.WinManager.WinManager.Current.OpenToolLegacy(openToolArgs) = True) Then
                    frmToolWindowDocumentDebugger = openToolArgs.ToolWindow
                End If
            End If
            Return frmToolWindowDocumentDebugger
        End Get

        Set(ByVal value As IWinManagerToolWindow)
            If (frmToolWindowDocumentDebugger IsNot Nothing) Then
                frmToolWindowDocumentDebugger.Close(True)
                frmToolWindowDocumentDebugger = Nothing
            End If
            frmToolWindowDocumentDebugger = value
        End Set

    End Property

#End Region

#End Region

#Region " FUNCTIONS "

#Region " REPORTS "

#Region " VRSchedaAR "

    ''' <summary>
    ''' Created on first read and reused afterwards, so one generator serves every preview this form
    ''' builds.
    ''' </summary>
    Protected ReadOnly Property RTFGenerator() As clVRSchedaARPreviewRTF(Of cemfuDataSet.docFTVRSchedaARRow)
        Get
            If (cRTFGenerator Is Nothing) Then
                cRTFGenerator = New clVRSchedaARPreviewRTF(Of cemfuDataSet.docFTVRSchedaARRow)()
            End If
            Return cRTFGenerator
        End Get
    End Property

    ''' <summary>
    ''' Created on first read and reused afterwards.
    ''' </summary>
    Protected Overrides ReadOnly Property Blob() As clBLOBMan
        Get
            If (cBlob Is Nothing) Then
                cBlob = New clBLOBMan()
            End If
            Return cBlob
        End Get
    End Property

    ''' <summary>
    ''' Counts the relRTFAllegato rows whose GUIDP_RTFField matches the given GUID; three matching
    ''' attachment rows give 3. Any exception, for example a Nothing data source, yields 0 instead
    ''' of propagating.
    ''' </summary>
    Protected Overrides ReadOnly Property ImagesCountForGuid(ByVal gGUIDField As Guid) As Integer
        Get
            Dim Result As Integer = 0
            Try
                Dim dataTabs As cemfuDataSet = Me.ConsumerDataSource

                ' The GUID is written in its default hyphenated form inside single quotes, so
                ' DataTable.Select compares it as a string literal.
                Dim stringSelect As String = String.Format(" GUIDP_RTFField = '{0}' ", gGUIDField.ToString())
                Dim relRows() As cemfuDataSet.relRTFAllegatoRow = _
                       dataTabs.relRTFAllegato.Select(stringSelect)

                If relRows IsNot Nothing AndAlso relRows.Length > 0 Then
                    Result = relRows.Length
                End If

            Catch ex As Exception
                Result = 0
            End Try

            Return Result
        End Get
    End Property

#End Region

#Region " BackGround Dialog "

    ''' <summary>
    ''' Created once through the form's factory for the "docFTVRSchedaAR" object and cached in
    ''' doBackGroundARDataObject.
    ''' </summary>
    Protected Overrides ReadOnly Property BackGroundARDataObject() As IDataObject(Of DataSet)
        Get
            If (doBackGroundARDataObject Is Nothing) Then
                doBackGroundARDataObject = Me.factory.Create(Of DataSet)("docFTVRSchedaAR")
            End If
            Return doBackGroundARDataObject
        End Get
    End Property

    ''' <summary>
    ''' Built once and cached. Later reads return the same command, including any parameter changes
    ''' made to it by callers.
    ''' </summary>
    Protected Overrides ReadOnly Property BackGroundARFillCommand() As DataObjectCommand
        Get
            If (cmdBackGroundARFillCommand Is Nothing) Then
                cmdBackGroundARFillCommand = New DataObjectCommand("FillBackGroundAR", CStr(Nothing), "docFTVRSchedaAR")

                ' These five tables are added as child tables first, followed by the tables they
                ' refer to.
                Dim table1 As String = "docFTVRSchedaARCampo"
                Dim table2 As String = "relARCampoCartello"
                Dim table3 As String = "relARCampoNorma"
                Dim table4 As String = "relARCampoPericolo"
                Dim table5 As String = "relARCampoRequisito"

#Region " CHILD RELATION "

                cmdBackGroundARFillCommand.ChildTables.Add(table1)
                cmdBackGroundARFillCommand.ChildTables.Add(table2)
                cmdBackGroundARFillCommand.ChildTables.Add(table3)
                cmdBackGroundARFillCommand.ChildTables.Add(table4)
                cmdBackGroundARFillCommand.ChildTables.Add(table5)

                cmdBackGroundARFillCommand.ChildTables.Add("Norma")
                cmdBackGroundARFillCommand.ChildTables.Add("Requisito")
                cmdBackGroundARFillCommand.ChildTables.Add("norCartello")

                cmdBackGroundARFillCommand.ChildTables.Add("relRTFAllegato")

                cmdBackGroundARFillCommand.ChildTables.Add("fraBLOB")
                ' Only the fraBLOB child load gets the "Lite" configuration entry.
                cmdBackGroundARFillCommand.LoadParameters("fraBLOB").Configuration("Lite") = "LITE"

                cmdBackGroundARFillCommand.ChildTables.Add("Statistiche")

#End Region

                ' Parameters under the empty key are set so that a fill adds to tables that are
                ' already loaded. ADO.NET's PreserveChanges keeps the current values of locally
                ' edited rows and refreshes only their original values.
                cmdBackGroundARFillCommand.LoadParameters(String.Empty).ClearBeforeFill = False
                cmdBackGroundARFillCommand.LoadParameters(String.Empty).FillLoadOption = LoadOption.PreserveChanges
            End If
            Return cmdBackGroundARFillCommand
        End Get
    End Property

#End Region

#End Region

#Region "  PERICOLI"

    ''' <summary>
    ''' Inserts exactly one hazard row relative to a tree node. Passing Nothing appends under the
    ''' root. A node that is not a NodeOrderedPericolo makes the CType here throw before the main
    ''' overload's error handling starts.
    ''' </summary>
    Private Overloads Function priNewPericolo(ByVal sTipo As String,
                                              ByVal iType As enGenericTreeStructureEditCommandTypes,
                                              ByVal nNodeRelation As BaseNode) As cemfuDataSet.norPericoloRow()

        Return Me.priNewPericolo(sTipo, iType, CType(nNodeRelation, NodeOrderedPericolo), 1)

    End Function

    ''' <summary>
    ''' Inserts iCount hazard rows into the nested-set tree and returns them, or Nothing when no
    ''' insertion point is found, iCount is not positive, or an error occurs. The first step picks
    ''' the parent node, the starting bound iNodoRegola, the internal number and the copy number.
    ''' The second step shifts every bound at or beyond iNodoRegola by 2 × iCount. The third step
    ''' adds the rows in consecutive bound pairs starting at iNodoRegola.
    ''' </summary>
    Private Overloads Function priNewPericolo(ByVal sTipo As String,
                                              ByVal iType As enGenericTreeStructureEditCommandTypes,
                                              ByVal nNodeRelation As NodeOrderedPericolo,
                                              ByVal iCount As Integer) As cemfuDataSet.norPericoloRow()

        Dim Result() As cemfuDataSet.norPericoloRow = Nothing
        Try

            Dim nNode As NodeOrderedPericolo = Nothing
            ' Copy number 0 means no copy suffix; copy numbering starts at 2.
            Dim iNumerazioneInterna As Integer = 1
            Dim iNumerazioneInternaCopia As Integer = 0
            Dim iNodoRegola As Integer = 0

            ' No reference node: the rows are nested as the last children of the root, starting at
            ' the root's right bound, and numbered after the root's last child.
            If (nNodeRelation Is Nothing) Then

                iType = enGenericTreeStructureEditCommandTypes.Nest
                nNode = CType(Me.tvStruttura.Root, NodeOrderedPericolo)
                iNodoRegola = CType(nNode.CurrentRow, cemfuDataSet.norPericoloRow).NodoDX
                If (nNode.Nodes.Count > 0) Then
                    Dim tmpNode As NodeOrderedPericolo = DirectCast(nNode.Nodes(nNode.Nodes.Count - 1), NodeOrderedPericolo)
                    If (tmpNode IsNot Nothing) Then iNumerazioneInterna = tmpNode.NumerazioneInterna + 1
                End If

            ElseIf (iType.HasFlag(enGenericTreeStructureEditCommandTypes.Nest) = True) Then

                nNode = nNodeRelation
                iNodoRegola = nNode.NodoDX
                If (nNode.Nodes.Count > 0) Then
                    Dim tmpNode As NodeOrderedPericolo = DirectCast(nNode.Nodes(nNode.Nodes.Count - 1), NodeOrderedPericolo)
                    If (tmpNode IsNot Nothing) Then iNumerazioneInterna = tmpNode.NumerazioneInterna + 1
                End If

            ElseIf (iType.HasFlag(enGenericTreeStructureEditCommandTypes.After) = True) Then

                ' With no parent, nNode stays Nothing and nothing is inserted.
                If (nNodeRelation.Parent IsNot Nothing) Then

                    nNode = CType(nNodeRelation.Parent, NodeOrderedPericolo)
                    ' The reference node is the last child, so "after" becomes "nest into the
                    ' parent", numbered one higher than the reference node.
                    If (nNode.Nodes(nNode.Nodes.Count - 1) Is nNodeRelation) Then

                        ' The bound is read from the row: the tree's reload syncs the root's children, not the root
                        iNodoRegola = CType(nNode.CurrentRow, cemfuDataSet.norPericoloRow).NodoDX
                        iType = enGenericTreeStructureEditCommandTypes.Nest
                        iNumerazioneInterna = nNodeRelation.NumerazioneInterna + 1

                    Else

                        'INSERTING INBETWEEN
                        iNumerazioneInterna = nNodeRelation.NumerazioneInterna
                        ' Inserting between siblings reuses the reference node's number and adds
                        ' the next copy number. A node with no copy suffix (0 or 1) gets 2.
                        iNumerazioneInternaCopia = nNodeRelation.NumerazioneInternaCopia + 1

                        'inzializzo NumerazioneInternaCopia alla prima copia che è 2
                        If (iNumerazioneInternaCopia < 2) Then iNumerazioneInternaCopia = 2
                        ' The rows start at the next sibling's left bound, so they sit immediately
                        ' before it once the shift makes room.
                        iNodoRegola = CType(nNodeRelation.NextNode, Nodes.NodeOrderedPericolo).NodoSX
                        iType = enGenericTreeStructureEditCommandTypes.Before

                    End If

                End If

            ElseIf (iType.HasFlag(enGenericTreeStructureEditCommandTypes.Before) = True) Then
                'inserting in front
                Dim tmpNode As NodeOrderedPericolo = DirectCast(nNodeRelation.PreviousNode, NodeOrderedPericolo)
                ' Before the first child there is no previous sibling, so the number becomes 0 and
                ' the copy number becomes 2. Otherwise the previous sibling's number is reused
                ' with its copy number plus one.
                If (tmpNode IsNot Nothing) Then
                    iNumerazioneInterna = tmpNode.NumerazioneInterna
                    iNumerazioneInternaCopia = tmpNode.NumerazioneInternaCopia + 1
                Else
                    iNumerazioneInterna = 0
                End If

                'inzializzo NumerazioneInternaCopia alla prima copia che è 2
                If (iNumerazioneInternaCopia < 2) Then iNumerazioneInternaCopia = 2

                ' The rows start at the reference node's own left bound. The shift below then
                ' moves the reference node to the right of the new rows.
                iNodoRegola = nNodeRelation.NodoSX
                nNode = CType(nNodeRelation.Parent, NodeOrderedPericolo)

            End If

            If (nNode IsNot Nothing AndAlso iCount > 0) Then

                Dim dataTabs As cemfuDataSet = Me.ConsumerDataSource
                ' Worked example: root bounds 1..10, nesting two rows gives iNodoRegola 10, so the
                ' threshold is 9. The root's NodoDX goes from 10 to 14, and the new rows get
                ' 10..11 and 12..13.
                Dim iMaxValueNode As Integer = iNodoRegola - 1
                ' Bounds are shifted separately, because an ancestor has only its right bound past
                ' the threshold while a later sibling has both.
                Dim stringSelect As String = String.Format(" NodoDX > {0} OR NodoSX > {1} ", iMaxValueNode, iMaxValueNode)

                Dim arrRows() As cemfuDataSet.norPericoloRow =
                        CType(dataTabs.norPericolo.Select(stringSelect, " NodoSX ASC "), cemfuDataSet.norPericoloRow())

                If (arrRows IsNot Nothing AndAlso arrRows.Length > 0) Then
                    Dim iValueDX As Integer = iCount * 2
                    For Each rRow As cemfuDataSet.norPericoloRow In arrRows
                        If (rRow.NodoDX > iMaxValueNode) Then rRow.NodoDX += iValueDX
                        If (rRow.NodoSX > iMaxValueNode) Then rRow.NodoSX += iValueDX
                    Next
                End If

                Dim aList As List(Of cemfuDataSet.norPericoloRow) = Nothing
                ' The parent's full CI, separator, numbering type and GruppoTematico are read once
                ' and copied into every new row.
                Dim tmpCICompleto As String = nNode.CICompleto()
                Dim tmpSeparatore As String = nNode.Separatore
                Dim tmpTipoNumerazione As enTipoNumerazione = nNode.TipoNumerazione()

                For i As Integer = 1 To iCount

                    Dim iNumSX As Integer = iNodoRegola + 1
                    Dim rRow As cemfuDataSet.norPericoloRow = dataTabs.norPericolo.NewnorPericoloRow

                    ' The CI is built as parent CI, separator, converted number, then a space and
                    ' the copy number in lowercase letters when a copy is in use. The parent
                    ' prefix is skipped when the parent CI is empty or "ROOT". With parent CI "3"
                    ' and separator ".", the CI starts with "3.".
                    Dim iCINumber As String = NodeOrdered.ConvertiNumerazione(iNumerazioneInterna, tmpTipoNumerazione)
                    rRow.GUID = Guid.NewGuid
                    If (Not String.IsNullOrEmpty(tmpCICompleto) AndAlso tmpCICompleto <> "ROOT") Then
                        iCINumber = String.Format("{0}{1}{2}", tmpCICompleto, tmpSeparatore, iCINumber)
                    End If
                    If (iNumerazioneInternaCopia > 0) Then
                        iCINumber = String.Format("{0} {1}", iCINumber, NodeOrdered.ConvertiNumerazione(iNumerazioneInternaCopia, enTipoNumerazione.AlfabetoMinuscolo))
                    End If
                    ' Longer CI values are cut to their first 20 characters.
                    If (iCINumber.Length > 20) Then
                        iCINumber = iCINumber.Substring(0, 20)
                    End If
                    rRow.CI = iCINumber
                    rRow.SetDSNull()
                    rRow.flCIPersonalizzato = False
                    rRow.GruppoTematico = nNode.GruppoTematico()
                    rRow.SetGUIDP_norPericoloMasterNull()
                    rRow.SetGUIDP_SocietaNull()
                    rRow.Localizzazione = Me.LocalizzazioneDocumento.ToUpperInvariant()
                    ' Each new row is a leaf: its left bound is iNodoRegola and its right bound is
                    ' one more.
                    rRow.NodoSX = iNodoRegola
                    rRow.NodoDX = iNumSX
                    rRow.SetNormeRiferimentoNull()
                    rRow.NumerazioneInterna = iNumerazioneInterna
                    rRow.NumerazioneInternaCopia = iNumerazioneInternaCopia
                    rRow.Scheda = 0
                    rRow.Separatore = tmpSeparatore
                    rRow.Stato = "SHA"
                    rRow.SYS = False
                    rRow.Tipo = sTipo
                    rRow.TipoNumerazione = CStr(tmpTipoNumerazione)
                    rRow.SetTitoloNull()
                    dataTabs.norPericolo.AddnorPericoloRow(rRow)

                    If (aList Is Nothing) Then
                        aList = New List(Of cemfuDataSet.norPericoloRow) From {rRow}
                    Else
                        aList.Add(rRow)
                    End If

                    ' The next row takes the next bound pair. Its internal number also rises by
                    ' one, and so does its copy number when one is in use, so two rows inserted
                    ' after sibling 5 get 5 with copy 2 and then 6 with copy 3.
                    iNodoRegola += 2
                    iNumerazioneInterna += 1
                    If (iNumerazioneInternaCopia > 0) Then
                        iNumerazioneInternaCopia += 1
                    End If

                Next

                If (aList IsNot Nothing) Then
                    Result = aList.ToArray
                End If

            End If

        Catch ex As Exception

            ' Rows already shifted or added before the exception stay in the data set; only the
            ' return value is cleared.
            Result = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Sets the applicability of the hazard behind the selected tree node and leaves conformity
    ''' unset. Rows of Tipo "CAP" and a missing selection are rejected by raising event 15111. On
    ''' success, the selected hazard and card are cleared when they match, and the hazard is
    ''' selected again.
    ''' </summary>
    Private Function priNewSchedaOrEdit(ByVal byApp As Byte) As cemfuDataSet.docFTVRSchedaRow

        Dim Result As cemfuDataSet.docFTVRSchedaRow = Nothing

        Dim tmpNode As BaseNode = Me.tvStruttura.SelectedNode
        If (tmpNode IsNot Nothing AndAlso tmpNode.CurrentRow IsNot Nothing AndAlso tmpNode.CurrentRow("Tipo") <> "CAP") Then

            Result = Me.priNewSchedaOrEdit(CType(tmpNode.CurrentRow, cemfuDataSet.norPericoloRow), byApp)
            If (Result IsNot Nothing) Then
                ' The backing fields are reset when they already hold these rows, so the
                ' assignment below starts from a cleared selection.
                If (Me.SelectedPericolo Is tmpNode.CurrentRow) Then Me.rowSelectedPericolo = Nothing
                If (Me.SelectedCard Is Result) Then Me.rowSelectedCard = Nothing
                Me.SelectedPericolo = CType(tmpNode.CurrentRow, cemfuDataSet.norPericoloRow)
            End If

        Else

            ' New String(-1) {} is a zero-length array, so the event carries no text arguments.
            BaseApp.Current.EventMan.Generate(15111, New String(-1) {})

        End If

        Return Result

    End Function

    ''' <summary>
    ''' Conformity defaults to 0, which leaves Conforme null when the card is applicable.
    ''' </summary>
    Private Function priNewSchedaOrEdit(ByVal rowPericolo As cemfuDataSet.norPericoloRow,
                                        ByVal byApp As Byte) As cemfuDataSet.docFTVRSchedaRow

        Return Me.priNewSchedaOrEdit(rowPericolo, byApp, 0)

    End Function

    ''' <summary>
    ''' Updates every card already linked to the hazard, or creates one card of Tipo "VR2" plus its
    ''' relation row when none exists, and returns the first or new card. Counters change only for a
    ''' new card. When byApp is non-zero and no AR card carries the matching revision,
    ''' priNewSchedaAR is called for the card. Errors are logged and return Nothing.
    ''' </summary>
    Private Function priNewSchedaOrEdit(ByVal rowPericolo As cemfuDataSet.norPericoloRow,
                                        ByVal byApp As Byte,
                                        ByVal byCon As Byte) As cemfuDataSet.docFTVRSchedaRow

        Dim Result As cemfuDataSet.docFTVRSchedaRow = Nothing
        Try
            Dim dataTabs As cemfuDataSet = Me.ConsumerDataSource
            Dim tupleRows As Tuple(Of cemfuDataSet.relVRSchedaPericoloRow(),
                                    cemfuDataSet.docFTVRSchedaRow(),
                                    cemfuDataSet.docFTVRSchedaARRow()) = Me.priLoadPericoloSchede(rowPericolo)

            Dim relRows() As cemfuDataSet.relVRSchedaPericoloRow =
                    If(tupleRows Is Nothing, Nothing, tupleRows.Item1)
            Dim schedeRows() As cemfuDataSet.docFTVRSchedaRow =
                    If(tupleRows Is Nothing, Nothing, tupleRows.Item2)
            Dim schedeARRows() As cemfuDataSet.docFTVRSchedaARRow =
                    If(tupleRows Is Nothing, Nothing, tupleRows.Item3)

            Dim bNewAR As Boolean = False
            If (schedeRows IsNot Nothing AndAlso schedeRows.Length > 0) Then

                For Each schedeRow As cemfuDataSet.docFTVRSchedaRow In schedeRows

                    ' Every existing card receives the same values, and only the first one is
                    ' returned.
                    If (Result Is Nothing) Then Result = schedeRow

                    With schedeRow
                        .Applicabile = byApp
                        ' Applicable cards take conformity from byCon: 0 clears it, while 1 and
                        ' 255 are stored. Other byCon values leave an existing card's Conforme as
                        ' it was. Any byApp other than 1 clears conformity.
                        If (byApp = 1) Then
                            If (byCon = 0) Then
                                .SetConformeNull()
                            ElseIf (byCon = 1) Then
                                .Conforme = 1
                            ElseIf (byCon = 255) Then
                                .Conforme = 255
                            End If
                        Else
                            .SetConformeNull()
                        End If
                        .dtScheda = Now()
                    End With

                Next

            Else

                Dim gGuidScheda As Guid = Guid.NewGuid
                Dim tmpFirma As String = Me.priGetDefaultFirma
                Dim tmpMansione As String = Me.priGetDefaultMansione

                Result = dataTabs.docFTVRScheda.NewdocFTVRSchedaRow
                With Result

                    .GUID = gGuidScheda
                    ' The card belongs to the document identified by Parameters.ObjectGUID.
                    .GUIDP_DOC = Parameters.ObjectGUID
                    .Tipo = "VR2"
                    .Applicabile = byApp
                    ' byApp 1 counts the card in the bucket chosen by byCon. byApp 1 and byApp 255
                    ' both remove one from the non-examined count. byApp 0 changes no counter, and
                    ' byApp 1 with an unlisted byCon still decrements SchedeNonEsaminate.
                    If (byApp = 1) Then
                        If (byCon = 0) Then
                            .SetConformeNull()
                            Me.SchedeApplicabili += 1
                        ElseIf (byCon = 1) Then
                            .Conforme = 1
                            Me.SchedeConformi += 1
                        ElseIf (byCon = 255) Then
                            .Conforme = 255
                            Me.SchedeNonConformi += 1
                        End If
                        Me.SchedeNonEsaminate -= 1
                    ElseIf (byApp = 255) Then
                        Me.SchedeNonApplicabili += 1
                        Me.SchedeNonEsaminate -= 1
                    End If

                    .dtScheda = Now()
                    ' Signature and task come from priGetDefaultFirma and priGetDefaultMansione.
                    ' An empty result stores null rather than an empty string.
                    If (Not String.IsNullOrEmpty(tmpFirma)) Then
                        .Firma = tmpFirma
                    Else
                        .SetFirmaNull()
                    End If

                    If (Not String.IsNullOrEmpty(tmpMansione)) Then
                        .Mansione = tmpMansione
                    Else
                        .SetMansioneNull()
                    End If

                    .SetNoteNull()

                    dataTabs.docFTVRScheda.AdddocFTVRSchedaRow(Result)

                End With

                ' The relation row links the new card's GUID to the hazard's GUID; without it, the
                ' card would not be found for this hazard on the next load.
                Dim rowRel As cemfuDataSet.relVRSchedaPericoloRow = dataTabs.relVRSchedaPericolo.NewrelVRSchedaPericoloRow()
                rowRel.GUIDP_VRScheda = gGuidScheda
                rowRel.GUID_norPericolo = rowPericolo.GUID
                dataTabs.relVRSchedaPericolo.AddrelVRSchedaPericoloRow(rowRel)

            End If

            ' byApp 0 never creates an AR card.
            If (byApp <> 0) Then

                If (schedeARRows IsNot Nothing AndAlso schedeARRows.Length > 0) Then
                    ' The revision is byApp as two uppercase hex digits: 1 gives "01" and 255
                    ' gives "FF". A new AR card is needed only when no loaded AR row has that
                    ' revision; rows with a null revision never match.
                    Dim strRevisione As String = String.Format("{0:X2}", byApp)
                    bNewAR = True
                    For Each schedeARRow As cemfuDataSet.docFTVRSchedaARRow In schedeARRows
                        If (Not schedeARRow.IsRevisioneNull AndAlso schedeARRow.Revisione = strRevisione) Then
                            bNewAR = False
                            Exit For
                        End If
                    Next
                Else
                    bNewAR = True
                End If

            End If

            If (bNewAR = True) Then

                ' The AR card is created for the returned card, which is the first existing card
                ' or the new one.
                Me.priNewSchedaAR(Result)

            End If

        Catch ex As Exception

            ' Rows already changed or added before the failure stay in the data set, including
            ' counter updates made for a new card.
            Result = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return Result

    End Function

#End Region

#End Region

End Class
