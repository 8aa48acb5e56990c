' Implements a user control, built on ucClassAbstract, for picking a CALVIVAN row and an ONU row
' from two grids together with a StatoFisico value, one main CaraPericolo code and a set of
' secondary codes, and for turning that selection into DocScheda or DocRicerca objects. Init must
' run before the combo and list boxes hold anything: it loads the adrPericolo table, fills the
' boxes in the chosen language and can restore the values of an earlier DocRicerca. The grid
' selection handlers copy the selected IDs and row values into the base-class properties and pass
' the selection on as eCALVIVANSelectionDetails or eONUSelectionDetails. Combo and list changes
' raise eCALVIVANSelectionDetails with a Nothing payload. The overridden property setters work in
' the other direction, filtering the grids or selecting matching combo and list items.
' OnNewItemDocScheda and OnNewItemDocRicerca read this shared state and return Nothing until both
' IDs are above zero.
#Region " Option "
Option Explicit On
Option Strict On
#End Region

#Region " Imports "
Imports System.ComponentModel
Imports Jallavik.Framework.Data
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.ADR.Core.UI.Enums
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.App
#End Region

Namespace Core.UI

    ''' <summary>
    ''' Keeps the selected CALVIVAN and ONU IDs in iIDCER and iIDONU, and the chosen texts in
    ''' base-class properties. Both document builders read this state, so the selection has to be
    ''' made before either builder is called.
    ''' </summary>
    Public Class ucClassAva
        Inherits ucClassAbstract

#Region " Event "
        ''' <summary>
        ''' Builds the EventArgs only when the Events list holds a delegate for this key, so nothing
        ''' is allocated when no handler is attached. The grid handler passes the full row
        ''' dictionary, while the combo and list handlers pass Nothing.
        ''' </summary>
        Protected Overridable Overloads Sub OnCALVIVANSelectionDetails(ByVal dicValues As Dictionary(Of enCALVIVANColIndex, Object))
            If (Not Events("eCALVIVANSelectionDetails") Is Nothing) Then
                RaiseEvent eCALVIVANSelectionDetails(Me, New EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))(dicValues))
            End If
        End Sub
        ''' <summary>
        ''' Keeps its handlers in the Component Events list under a string key instead of a delegate
        ''' field, so the control holds no storage for the event until a first handler is added.
        ''' </summary>
        Public Custom Event eCALVIVANSelectionDetails As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object)))
            AddHandler(ByVal value As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
                ' The key "eCALVIVANSelectionDetails" must be the same literal in OnCALVIVANSelectionDetails
                ' and in the add, remove and raise blocks, because all of them read the same
                ' Events entry.
                Dim dHandler As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))) = CType(Events("eCALVIVANSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
                ' The first handler creates the entry. Later handlers are merged with
                ' Delegate.Combine and written back under the same key.
                If (dHandler Is Nothing) Then
                    Events.AddHandler("eCALVIVANSelectionDetails", value)
                Else
                    Events("eCALVIVANSelectionDetails") = CType([Delegate].Combine(dHandler, value), EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
                Dim dHandler As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))) = CType(Events("eCALVIVANSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
                If (dHandler Is Nothing) Then
                    ' When no entry exists for the key, EventHandlerList.RemoveHandler has no
                    ' effect, so removing a handler that was never added does nothing.
                    Events.RemoveHandler("eCALVIVANSelectionDetails", value)
                Else
                    ' Delegate.Remove returns Nothing once the last handler is removed, so the
                    ' entry then holds Nothing and OnCALVIVANSelectionDetails raises nothing.
                    Events("eCALVIVANSelectionDetails") = CType([Delegate].Remove(dHandler, value), EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object)))
                Dim dHandler As EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))) = CType(Events("eCALVIVANSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enCALVIVANColIndex, Object))))
                ' Also guards direct RaiseEvent calls that do not go through
                ' OnCALVIVANSelectionDetails.
                If (dHandler IsNot Nothing) Then
                    ' A multicast delegate calls its handlers in the order they were added. If one
                    ' handler throws, the handlers after it are not called.
                    dHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Works like OnCALVIVANSelectionDetails, but the payload dictionary is keyed by
        ''' enONUColIndex. grdONU_eSelectionDetails calls it from both of its branches, so an ONU
        ''' row that is rejected is still reported.
        ''' </summary>
        Protected Overridable Overloads Sub OnONUSelectionDetails(ByVal dicValues As Dictionary(Of enONUColIndex, Object))
            If (Not Events("eONUSelectionDetails") Is Nothing) Then
                RaiseEvent eONUSelectionDetails(Me, New EventArgs(Of Dictionary(Of enONUColIndex, Object))(dicValues))
            End If
        End Sub
        ''' <summary>
        ''' Uses the same Events-list pattern as eCALVIVANSelectionDetails, under its own string
        ''' key. Each of the four blocks must use the identical literal.
        ''' </summary>
        Public Custom Event eONUSelectionDetails As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object)))
            AddHandler(ByVal value As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
                Dim dHandler As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))) = CType(Events("eONUSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
                If (dHandler Is Nothing) Then
                    Events.AddHandler("eONUSelectionDetails", value)
                Else
                    Events("eONUSelectionDetails") = CType([Delegate].Combine(dHandler, value), EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
                Dim dHandler As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))) = CType(Events("eONUSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
                If (dHandler Is Nothing) Then
                    Events.RemoveHandler("eONUSelectionDetails", value)
                Else
                    Events("eONUSelectionDetails") = CType([Delegate].Remove(dHandler, value), EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of Dictionary(Of enONUColIndex, Object)))
                Dim dHandler As EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))) = CType(Events("eONUSelectionDetails"), EventHandler(Of EventArgs(Of Dictionary(Of enONUColIndex, Object))))
                If (dHandler IsNot Nothing) Then
                    dHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
#End Region

#Region " Property "
        ''' <summary>
        ''' Starts as False, so all five input controls stay enabled until ReadOnlyTXT is set to
        ''' True.
        ''' </summary>
        Private boReadOnlyTXT As Boolean = False
        ''' <summary>
        ''' These attributes hide the property from the Properties window and from designer
        ''' serialization. Its value is never written into the designer-generated code, so it has to
        ''' be set at run time.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property ReadOnlyTXT() As Boolean
            Get
                Return boReadOnlyTXT
            End Get
            Set(ByVal boValue As Boolean)
                '----------------------------------------------------------------------------------------------------
                boReadOnlyTXT = boValue
                '----------------------------------------------------------------------------------------------------
                grdCALVIVAN.Enabled = (Not boReadOnlyTXT)
                comStatoFisicoCALVIVAN.Enabled = (Not boReadOnlyTXT)
                comCara.Enabled = (Not boReadOnlyTXT)
                lisCara.Enabled = (Not boReadOnlyTXT)
                grdONU.Enabled = (Not boReadOnlyTXT)
                '----------------------------------------------------------------------------------------------------
            End Set
        End Property
        '--------------------------------------------------------------------------------------------------------
        Private iIDCER As Integer = 0
        ''' <summary>
        ''' The setter is Protected, so outside code cannot set IDCER. Inside this class, Init sets
        ''' it when restoring a DocRicerca, and the grid handler writes iIDCER directly.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property IDCER As Integer
            Get
                Return iIDCER
            End Get
            Protected Set(ByVal iValue As Integer)
                '----------------------------------------------------------------------------------------------------
                If (Not iIDCER = iValue) Then
                    '----------------------------------------------------------------------------------------------------
                    grdCALVIVAN.WhereADD = String.Format(" ID = {0} ", iValue)
                    ' For a value of 42, WhereADD becomes " ID = 42 " before Filter(True) runs.
                    ' The field changes only after the filter, and setting the value the grid
                    ' already holds skips both steps.
                    grdCALVIVAN.Filter(True)
                    '----------------------------------------------------------------------------------------------------
                    iIDCER = iValue
                    '----------------------------------------------------------------------------------------------------
                End If
                '----------------------------------------------------------------------------------------------------
            End Set
        End Property
        '--------------------------------------------------------------------------------------------------------
        Private iIDONU As Integer = 0
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property IDONU As Integer
            Get
                Return iIDONU
            End Get
            Set(ByVal iValue As Integer)
                '----------------------------------------------------------------------------------------------------
                If (Not iIDONU = iValue) Then
                    '----------------------------------------------------------------------------------------------------
                    grdONU.WhereADD = String.Format(" ID = {0} ", iValue)
                    ' Same sequence as IDCER, but this setter is public, so any caller can narrow
                    ' grdONU to a single ID.
                    grdONU.Filter(True)
                    '----------------------------------------------------------------------------------------------------
                    iIDONU = iValue
                    '----------------------------------------------------------------------------------------------------
                End If
                '----------------------------------------------------------------------------------------------------
            End Set
        End Property
        '--------------------------------------------------------------------------------------------------------
        Private boInit As Boolean = False
        '--------------------------------------------------------------------------------------------------------
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property CALVIVAN() As String
            Get
                Return MyBase.CALVIVAN
            End Get
            Set(ByVal sValue As String)
                '--------------------------------------------------------------------------------------------------------------------------------
                If (Not CALVIVAN = sValue) Then
                    ' Forzatura per caricamento immediato della griglia 
                    grdCALVIVAN.CI = sValue
                    ' In VB, string equality treats Nothing and an empty string as equal, so
                    ' switching between the two neither re-filters the grid nor stores the value.
                    grdCALVIVAN.Filter()
                    ' The base value is stored after Filter, so code that reads CALVIVAN during
                    ' the filter still gets the previous text.
                    MyBase.CALVIVAN = sValue
                End If
                '--------------------------------------------------------------------------------------------------------------------------------
            End Set
        End Property
        '----------------------------------------------------------------------------------------------------
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property StatoFisico() As String
            Get
                Return MyBase.StatoFisico
            End Get
            Set(ByVal sValue As String)
                '--------------------------------------------------------------------------------------------------------------------------------
                If (Not StatoFisico = sValue) Then
                    '--------------------------------------------------------------------------------------------------------------------------------
                    Try
                        '--------------------------------------------------------------------------------------------------------------------------------
                        Dim iFoundIndex As Integer = -1
                        ' Looks for an exact match with the item text. With items "A", "B" and the
                        ' value "B", the result is index 1. A value with no match leaves -1, which
                        ' clears the combo selection.
                        For i As Integer = 0 To comStatoFisicoCALVIVAN.Items.Count - 1
                            If (comStatoFisicoCALVIVAN.Items(i).ToString = sValue) Then
                                iFoundIndex = i
                                ' With duplicate item texts, the first one wins.
                                Exit For
                            End If
                        Next
                        '--------------------------------------------------------------------------------------------------------------------------------
                        comStatoFisicoCALVIVAN.SelectedIndex = iFoundIndex
                        '--------------------------------------------------------------------------------------------------------------------------------
                        MyBase.StatoFisico = sValue
                        '--------------------------------------------------------------------------------------------------------------------------------
                    Catch ex As Exception
                    End Try
                    '--------------------------------------------------------------------------------------------------------------------------------
                End If
                '--------------------------------------------------------------------------------------------------------------------------------
            End Set
        End Property
        '--------------------------------------------------------------------------------------------------------------------------------
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property CaraPericolo() As String
            Get
                Return MyBase.CaraPericolo
            End Get
            Set(ByVal sValue As String)
                '--------------------------------------------------------------------------------------------------------------------------------
                If (Not CaraPericolo = sValue) Then
                    '--------------------------------------------------------------------------------------------------------------------------------
                    Try
                        '--------------------------------------------------------------------------------------------------------------------------------
                        Dim iFoundIndex As Integer = -1
                        ' Matches by prefix, because the combo items hold a code followed by a
                        ' description. For example, the value "X1" selects the first item starting
                        ' with "X1", which could be "X10 ..." if that item comes before "X1 ...".
                        For i As Integer = 0 To comCara.Items.Count - 1
                            ' An item shorter than sValue makes Substring throw. The empty Catch
                            ' then skips both the SelectedIndex change and MyBase.CaraPericolo, so
                            ' the stored value stays as it was.
                            If (comCara.Items(i).ToString().Substring(0, sValue.Length) = sValue) Then
                                iFoundIndex = i
                                Exit For
                            End If
                        Next
                        '--------------------------------------------------------------------------------------------------------------------------------
                        comCara.SelectedIndex = iFoundIndex
                        '--------------------------------------------------------------------------------------------------------------------------------
                        MyBase.CaraPericolo = sValue
                        '--------------------------------------------------------------------------------------------------------------------------------
                    Catch ex As Exception
                    End Try
                    '--------------------------------------------------------------------------------------------------------------------------------
                End If
                '--------------------------------------------------------------------------------------------------------------------------------
            End Set
        End Property
        '--------------------------------------------------------------------------------------------------------------------------------
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property CaraPericoloSec() As String
            Get
                Return MyBase.CaraPericoloSec
            End Get
            Set(ByVal sValue As String)
                '--------------------------------------------------------------------------------------------------------------------------------
                MyBase.CaraPericoloSec = sValue
                '--------------------------------------------------------------------------------------------------------------------------------
                Try
                    '--------------------------------------------------------------------------------------------------------------------------------
                    lisCara.ClearSelected()
                    ' Unlike the other setters, this one runs on every assignment, even when the
                    ' value is unchanged. ClearSelected removes only the highlight; the check
                    ' marks are set one item at a time below.
                    For i As Integer = 0 To lisCara.Items.Count - 1
                        Dim sLIMEx As String = lisCara.Items(i).ToString()
                        ' The code is the text before the first space, so an item "AB12 text"
                        ' gives "AB12". An item without a space makes Substring throw, and the
                        ' Catch ends the loop with the later items left untouched.
                        Dim sLIMCode As String = sLIMEx.Substring(0, sLIMEx.IndexOf(" "))
                        If (lisCaraPericoloSec.Contains(sLIMCode)) Then
                            ' SetItemChecked can raise ItemCheck, which runs lisCara_ItemCheck.
                            ' That handler updates lisCaraPericoloSec and raises
                            ' eCALVIVANSelectionDetails with Nothing for the changed item.
                            lisCara.SetItemChecked(i, True)
                        Else
                            lisCara.SetItemChecked(i, False)
                        End If
                    Next
                    '--------------------------------------------------------------------------------------------------------------------------------
                Catch ex As Exception
                End Try
                '--------------------------------------------------------------------------------------------------------------------------------
            End Set
        End Property
        '----------------------------------------------------------------------------------------------------
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property ONU() As String
            Get
                Return MyBase.ONU
            End Get
            Set(ByVal sValue As String)
                '--------------------------------------------------------------------------------------------------------------------------------
                If (Not ONU = sValue) Then
                    ' Forzatura per caricamento immediato della griglia 
                    grdONU.CI = sValue
                    ' As for CALVIVAN, CI is set before Filter, and MyBase.ONU is updated after.
                    grdONU.Filter()
                    MyBase.ONU = sValue
                End If
                '--------------------------------------------------------------------------------------------------------------------------------
            End Set
        End Property
#End Region

#Region " Public "
        ''' <summary>
        ''' Runs the full initialisation without a previous document, and only once. Later calls
        ''' just return the current flag.
        ''' </summary>
        Public Function Init() As Boolean
            If (Not boInit) Then
                ' The result of the inner call is not used, because boInit already reflects it
                ' when the next line returns.
                Init(Nothing)
            End If
            Return boInit
        End Function
        ''' <summary>
        ''' Does its work only on the first call, which makes it idempotent. The order matters: the
        ''' lookup data is loaded, the language is chosen, the boxes are filled, and only then are
        ''' the earlier values restored, because the StatoFisico and CaraPericolo setters search the
        ''' filled items.
        ''' </summary>
        Public Function Init(ByRef cPreviousDocRicerca As DocRicerca) As Boolean

            '--------------------------------------------------------------------------------------------------------------------------------------------------------
            If (Not boInit) Then
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                ' Caricamento dati
                Using da As New adrdataDataSetTableAdapters.adrPericoloTableAdapter
                    ' adrPericolo supplies one item per row to both lisCara and comCara, so it
                    ' must be filled before the loop below.
                    da.Fill(DataSource.adrPericolo)
                End Using
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                Dim dtSTATOFISICO As DataTable = BaseApp.Current.LocaleDataSet.Tables("adrStatoFisicoCALVIVAN")
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                ' Imposto la localizzazione prendendola dai setting locali
                If (cPreviousDocRicerca Is Nothing) Then
                    ' Without a previous document, the language comes from the application setting
                    ' in lower case, with "it" used when that setting is empty.
                    Localizzazione = CStr(If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
                Else
                    ' A restored document supplies its own language. OnNewItemDocRicerca stores it
                    ' in upper case, so it is lowered here to match the "it" tests below.
                    Localizzazione = cPreviousDocRicerca.Localizzazione.ToLowerInvariant()
                End If
                ' Picks the column for the language: "it" reads CIDS and DS, and any other value,
                ' such as "en", reads CIDescription and Description.
                Dim sLIME As String = CStr(If((Localizzazione = "it"), "CIDS", "CIDescription"))
                ' Adds each row to both boxes in the same order, so index i in lisCara and in
                ' comCara refers to the same adrPericolo row.
                For Each dr As DataRow In CType(DataSource.adrPericolo, DataTable).Rows
                    Dim sLIM As String = CStr(dr(sLIME))
                    lisCara.Items.Add(sLIM)
                    comCara.Items.Add(sLIM)
                Next
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                Dim sSF As String = CStr(If((Localizzazione = "it"), "DS", "Description"))
                For Each drSF As DataRow In dtSTATOFISICO.Rows
                    ' ToString turns a DBNull description into an empty item, where CStr in the
                    ' loop above would raise an error on DBNull.
                    comStatoFisicoCALVIVAN.Items.Add(drSF(sSF).ToString())
                Next
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                If (Not cPreviousDocRicerca Is Nothing) Then
                    ' Each value is restored only when it is non-empty. It goes through the
                    ' overridden setters, so the matching combo item is selected and the matching
                    ' list items are checked.
                    If (Not String.IsNullOrEmpty(cPreviousDocRicerca.StatoFisico)) Then StatoFisico = cPreviousDocRicerca.StatoFisico
                    If (Not String.IsNullOrEmpty(cPreviousDocRicerca.CaraPericolo)) Then CaraPericolo = cPreviousDocRicerca.CaraPericolo
                    If (Not String.IsNullOrEmpty(cPreviousDocRicerca.CaraPericoloSec)) Then CaraPericoloSec = cPreviousDocRicerca.CaraPericoloSec
                    '--------------------------------------------------------------------------------------------------------------------------------------------------------
                    If (cPreviousDocRicerca.IDCER.HasValue) Then IDCER = cPreviousDocRicerca.IDCER.Value
                    ' Goes through the ID setters, which set WhereADD and filter each grid down to
                    ' the stored ID.
                    If (cPreviousDocRicerca.IDONU.HasValue) Then IDONU = cPreviousDocRicerca.IDONU.Value
                    '--------------------------------------------------------------------------------------------------------------------------------------------------------
                End If
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                boInit = True
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
            End If
            '----------------------------------------------------------------------------------------------------
            Return boInit
            '----------------------------------------------------------------------------------------------------
        End Function

        ''' <summary>
        ''' Returns Nothing unless cDoc is set, both IDs are positive, and both rows can be found,
        ''' either in memory or after a database fetch. It also stamps cDoc.dtDoc, so it changes the
        ''' caller's document as well.
        ''' </summary>
        Public Function OnNewItemDocScheda(ByRef cDoc As Doc) As DocScheda
            '----------------------------------------------------------------------------------------------------
            Dim cDocSchedaOUT As DocScheda = Nothing
            '----------------------------------------------------------------------------------------------------
            If (Not cDoc Is Nothing) AndAlso (IDCER > 0) AndAlso (IDONU > 0) Then
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                If (CurrentCALVIVAN Is Nothing OrElse Not CurrentCALVIVAN.ID = IDCER) Then
                    ' CurrentCALVIVAN is reused while its ID still matches, and it is looked up again
                    ' only after the selection changes.
                    CurrentCALVIVAN = DataSource.CALVIVAN.FindByID(IDCER)
                    ' A miss in the in-memory table leads to a single-row fetch by ID, after which
                    ' the lookup is repeated.
                    If (CurrentCALVIVAN Is Nothing) Then
                        Using da As New adrdataDataSetTableAdapters.CALVIVANTableAdapter
                            ' Keeping ClearBeforeFill off adds the fetched row to DataSource.CALVIVAN
                            ' without dropping rows already loaded there.
                            da.ClearBeforeFill = False
                            ' If the database has no row for the ID, FindByID still returns
                            ' Nothing afterwards, and the method then returns Nothing without an
                            ' error.
                            da.FillByID(DataSource.CALVIVAN, IDCER)
                        End Using
                        ' The repeated lookup sees the row that FillByID just added, because
                        ' ClearBeforeFill is off.
                        CurrentCALVIVAN = DataSource.CALVIVAN.FindByID(IDCER)
                    End If
                End If
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                If (CurrentONU Is Nothing OrElse Not CurrentONU.ID = IDONU) Then
                    CurrentONU = DataSource.ONU.FindByID(IDONU)
                    ' Same fallback as for CALVIVAN: look up in memory, fetch by ID on a miss,
                    ' then look up again.
                    If (CurrentONU Is Nothing) Then
                        Using da As New adrdataDataSetTableAdapters.ONUTableAdapter
                            ' Same as for the CALVIVAN table: rows already in DataSource.ONU are kept.
                            da.ClearBeforeFill = False
                            da.FillByID(DataSource.ONU, IDONU)
                        End Using
                        CurrentONU = DataSource.ONU.FindByID(IDONU)
                    End If
                End If
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                If (Not CurrentCALVIVAN Is Nothing) AndAlso (Not CurrentONU Is Nothing) Then
                    '--------------------------------------------------------------------------------------------------------------------------------------------------------
                    Dim guidNew As Guid = Guid.NewGuid
                    ' Uses the local time from Now, taken once, for the date written into the
                    ' parent document.
                    Dim dataADR As Date = Now
                    '--------------------------------------------------------------------------------------------------------------------------------------------------------
                    cDocSchedaOUT = New DocScheda(CurrentONU, CurrentCALVIVAN) With {.GUID = guidNew}
                    ' Changing cDoc here also affects the caller's object, because Doc is a
                    ' reference.
                    cDoc.dtDoc = dataADR
                    ' Links the new record to its parent twice: by GUID for storage and by object
                    ' reference.
                    cDocSchedaOUT.GUIDP_Doc = cDoc.GUID
                    cDocSchedaOUT.Doc = cDoc
                    ' Empty strings are stored as Nothing, so an unset value is kept as no value
                    ' rather than "".
                    cDocSchedaOUT.StatoFisico = If((String.IsNullOrEmpty(StatoFisico)), Nothing, StatoFisico)
                    Dim sCaraPericoloSec As String = Me.CaraPericoloSec
                    cDocSchedaOUT.IDCaraPericolo = If(IDCaraPericolo = 0, 0, IDCaraPericolo)
                    cDocSchedaOUT.CaraPericolo = If(String.IsNullOrEmpty(CaraPericolo), Nothing, CaraPericolo)
                    cDocSchedaOUT.CaraPericoloSec = If(String.IsNullOrEmpty(sCaraPericoloSec), Nothing, sCaraPericoloSec)
                    '--------------------------------------------------------------------------------------------------------------------------------------------------------
                End If
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
            End If
            Return cDocSchedaOUT
            '----------------------------------------------------------------------------------------------------
        End Function
        ''' <summary>
        ''' Builds a DocRicerca from the same selection without touching the database or changing
        ''' cDoc. It stores the IDs, texts and language that Init can later restore.
        ''' </summary>
        Public Function OnNewItemDocRicerca(ByRef cDoc As Doc) As DocRicerca
            '----------------------------------------------------------------------------------------------------
            Dim cDocRicercaOUT As DocRicerca = Nothing
            '----------------------------------------------------------------------------------------------------
            If (Not cDoc Is Nothing) AndAlso (IDCER > 0) AndAlso (IDONU > 0) Then
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                Dim guidNew As Guid = Guid.NewGuid
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                cDocRicercaOUT = New DocRicerca() With {.GUID = guidNew}
                ' The parent is linked by GUID and by reference, as in OnNewItemDocScheda.
                cDocRicercaOUT.GUIDP_Doc = cDoc.GUID
                cDocRicercaOUT.Doc = cDoc
                cDocRicercaOUT.StatoFisico = If((String.IsNullOrEmpty(StatoFisico)), Nothing, StatoFisico)
                Dim sCaraPericoloSec As String = Me.CaraPericoloSec
                cDocRicercaOUT.CaraPericolo = If(String.IsNullOrEmpty(CaraPericolo), Nothing, CaraPericolo)
                cDocRicercaOUT.CaraPericoloSec = If(String.IsNullOrEmpty(sCaraPericoloSec), Nothing, sCaraPericoloSec)
                ' Stored in upper case. Init lowers it again on restore, so "en" is saved as "EN"
                ' and read back as "en".
                cDocRicercaOUT.Localizzazione = Localizzazione.ToUpperInvariant()
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
                cDocRicercaOUT.IDCER = IDCER
                ' Both IDs are above zero at this point, so Init will restore them because
                ' HasValue is True.
                cDocRicercaOUT.IDONU = IDONU
                '--------------------------------------------------------------------------------------------------------------------------------------------------------
            End If
            '----------------------------------------------------------------------------------------------------
            Return cDocRicercaOUT
            '----------------------------------------------------------------------------------------------------
        End Function
#End Region

#Region " Private "
        ''' <summary>
        ''' Runs when the user selects a row in grdCALVIVAN. When nothing is selected, iIDCER keeps
        ''' its previous value.
        ''' </summary>
        Private Sub grdCALVIVAN_eSelectionDetails(ByVal sender As System.Object, ByVal e As Jallavik.Framework.EventArgs(Of System.Collections.Generic.Dictionary(Of Jallavik.ADR.Core.UI.Enums.enCALVIVANColIndex, Object))) Handles grdCALVIVAN.eSelectionDetails
            '----------------------------------------------------------------------------------------------------
            ' Imposto l'id della calvivan selezionata
            Dim items As IList(Of Integer) = grdCALVIVAN.SelectedItems()
            ' Writes the backing field directly and bypasses the IDCER setter, which would rewrite
            ' grdCALVIVAN.WhereADD and call Filter again for the row the user just picked.
            If (items.Count > 0) Then iIDCER = items(0)
            '----------------------------------------------------------------------------------------------------
            ' Imposto le descrizione e codice CALVIVAN
            MyBase.CALVIVAN = CStr(e.Value(enCALVIVANColIndex.CALVIVAN))
            ' The code text is also written through MyBase, which skips the overridden CALVIVAN
            ' setter and its grid re-filter, the same way the ID is written to the field directly.
            CERDS = CStr(e.Value(enCALVIVANColIndex.Rifiuto))
            '-------------------------------------------------------------------------------------------------------------------------------------------------------- 
            ' Segnalo alla classe esterna la selezione 
            OnCALVIVANSelectionDetails(e.Value)
            '----------------------------------------------------------------------------------------------------
        End Sub
        ''' <summary>
        ''' Accepts the ONU row only when Divieto is "1", and an empty Divieto counts as "1". Any
        ''' other value, such as "0", resets iIDONU to 0, after which both OnNewItem methods return
        ''' Nothing.
        ''' </summary>
        Private Sub grdONU_eSelectionDetails(ByVal sender As System.Object, ByVal e As Jallavik.Framework.EventArgs(Of System.Collections.Generic.Dictionary(Of Jallavik.ADR.Core.UI.Enums.enONUColIndex, Object))) Handles grdONU.eSelectionDetails
            '----------------------------------------------------------------------------------------------------
            If (CStr(If(String.IsNullOrEmpty(CStr(e.Value(enONUColIndex.Divieto))), "1", e.Value(enONUColIndex.Divieto).ToString)) = "1") Then
                '----------------------------------------------------------------------------------------------------
                ' Imposto l'id della ONU selezionata
                Dim items As IList(Of Integer) = grdONU.SelectedItems()
                ' Same as for the CALVIVAN grid: the field is written directly so the IDONU setter does
                ' not re-filter grdONU.
                If (items.Count > 0) Then iIDONU = items(0)
                '----------------------------------------------------------------------------------------------------
                ' Imposto le descrizione e numero ONU
                MyBase.ONU = CStr(e.Value(enONUColIndex.ONU))
                ' These fields come from the same row dictionary that the grid passed in, one
                ' enONUColIndex key per property.
                ONUDS = CStr(e.Value(enONUColIndex.ONUDS))
                Classe = CStr(e.Value(enONUColIndex.Classe))
                GI = CStr(e.Value(enONUColIndex.GI))
                Kemler = CStr(e.Value(enONUColIndex.Kemler))
                CodiceRestrizioneGalleria = CStr(e.Value(enONUColIndex.CodiceRestrizioneGalleria))
                CodiceClassificazione = CStr(e.Value(enONUColIndex.CodiceClassificazione))
                DisposizioniSpeciali = CStr(e.Value(enONUColIndex.DisposizioniSpeciali))
                QtaLimitate = CStr(e.Value(enONUColIndex.QTALimitate))
                QtaEsenti = CStr(e.Value(enONUColIndex.QtaEsenti))
                '-----------------------------------------------------------------------------------
            Else
                '-----------------------------------------------------------------------------------
                ' Annullo l'id della ONU selezionata
                iIDONU = 0
                ' Every ONU-derived text is cleared in this branch, so no value from a previously
                ' accepted ONU row remains next to the zeroed ID.
                MyBase.ONU = String.Empty
                ONUDS = String.Empty
                Classe = String.Empty
                GI = String.Empty
                Kemler = String.Empty
                CodiceRestrizioneGalleria = String.Empty
                CodiceClassificazione = String.Empty
                DisposizioniSpeciali = String.Empty
                QtaLimitate = String.Empty
                QtaEsenti = String.Empty
                '-----------------------------------------------------------------------------------
            End If
            '-------------------------------------------------------------------------------------------------------------------------------------------------------- 
            ' Segnalo alla classe esterna la selezione 
            OnONUSelectionDetails(e.Value)
            '----------------------------------------------------------------------------------------------------
        End Sub

        ''' <summary>
        ''' The combo text goes through the StatoFisico setter, which stores it only when it differs
        ''' from the current value.
        ''' </summary>
        Private Sub comStatoFisicoCALVIVAN_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comStatoFisicoCALVIVAN.SelectedIndexChanged
            '----------------------------------------------------------------------------------------------------
            StatoFisico = comStatoFisicoCALVIVAN.Text
            ' The host is notified with a Nothing payload, so handlers of eCALVIVANSelectionDetails
            ' must accept e.Value being Nothing for combo and list changes.
            OnCALVIVANSelectionDetails(Nothing)
            '----------------------------------------------------------------------------------------------------
        End Sub
        ''' <summary>
        ''' Stores only the code part of the chosen item, meaning the text before the first space.
        ''' For example, the item "AB12 description" stores "AB12".
        ''' </summary>
        Private Sub comCara_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comCara.SelectedIndexChanged
            '----------------------------------------------------------------------------------------------------
            Dim sValue As String = comCara.Text
            '--------------------------------------------------------------------------------------------------------------------------------
            CaraPericolo = String.Empty
            '--------------------------------------------------------------------------------------------------------------------------------
            If (Not String.IsNullOrEmpty(sValue)) Then
                '--------------------------------------------------------------------------------------------------------------------------------
                Dim sCaraPericolo As String = sValue.Substring(0, sValue.IndexOf(" "))
                ' The event is raised only when a non-empty code was found. A text that starts
                ' with a space gives an empty code and raises nothing.
                If (Not String.IsNullOrEmpty(sCaraPericolo)) Then
                    CaraPericolo = sCaraPericolo
                    OnCALVIVANSelectionDetails(Nothing)
                End If
                '--------------------------------------------------------------------------------------------------------------------------------
            End If
            '--------------------------------------------------------------------------------------------------------------------------------
            '----------------------------------------------------------------------------------------------------
        End Sub
        ''' <summary>
        ''' Keeps lisCaraPericoloSec in step with the check marks. It uses e.NewValue because
        ''' CheckedItems is not updated yet while ItemCheck runs.
        ''' </summary>
        Private Sub lisCara_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lisCara.ItemCheck
            '----------------------------------------------------------------------------------------------------
            Dim sItem As String = lisCara.Items(e.Index).ToString()
            ' Uses the same code rule as the other handlers: the item text before the first space.
            Dim sLIM As String = sItem.Substring(0, sItem.IndexOf(" "))
            '--------------------------------------------------------------------------------------------------------------------------------
            If (e.NewValue = CheckState.Checked) Then
                '------------------------------------------------------------------------------------
                If (Not lisCaraPericoloSec.Contains(sLIM)) Then lisCaraPericoloSec.Add(sLIM)
                '------------------------------------------------------------------------------------
            Else
                '------------------------------------------------------------------------------------
                If (lisCaraPericoloSec.Contains(sLIM)) Then lisCaraPericoloSec.Remove(sLIM)
                '------------------------------------------------------------------------------------
            End If
            '--------------------------------------------------------------------------------------------------------------------------------
            OnCALVIVANSelectionDetails(Nothing)
            '--------------------------------------------------------------------------------------------------------------------------------
            '----------------------------------------------------------------------------------------------------
        End Sub
#End Region

        ''' <summary>
        ''' Builds the child controls through the designer code. Init is not called here, so the
        ''' combo and list boxes stay empty until the host calls Init.
        ''' </summary>
        Public Sub New()

            ' Chiamata richiesta dalla finestra di progettazione.
            InitializeComponent()

            ' The font adjustment runs only at run time, so the designer shows the controls as
            ' they are defined in the designer code.
            If (Not BaseApp.DesignMode) Then
                BaseApp.FixDefaultFont(Controls)
            End If

        End Sub

    End Class

End Namespace
