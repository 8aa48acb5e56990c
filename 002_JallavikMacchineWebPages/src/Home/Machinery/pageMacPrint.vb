' Page that gathers the technical-file documents of one machine into a print selection and shows
' its print state. The selection, a clPrintMachinery, lives in Parent.Library under a key built
' from the machine GUID, so it outlives the page instance and is shared by later loads of the same
' machine. When the selection is read-only, Sync only switches to the queue view; otherwise it
' refreshes the selection's documents from the technical file. Init, which runs Sync through the
' base Init, then asks a print engine manager for banners built from that selection. Navigating is
' a custom event stored in the base Events list.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core
Imports Jallavik.Macchine.Web.Pages.Core
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Framework.DataObjects
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.Reports

Namespace Home.Machinery

    ''' <summary>
    ''' Pagina dedicata alla stampa della macchina selezionata
    ''' </summary>
    ''' <remarks></remarks>
    <NAVPage("/home/mac/print.html", "Home Macchina | Stampa unione", "it"),
     NAVPage("/home/mac/print.html", "Home Machinery | Print all", "en")>
    Partial Public Class pageMacPrint
        Inherits pageMacEmpty
        Implements INavigationEvents

#Region " Command Navigation "

        ''' <summary>
        ''' Returns False when nobody handles Navigating, so navigation counts as not allowed
        ''' without a handler. Otherwise it returns True unless a handler sets Cancel.
        ''' </summary>
        Protected Overridable Function OnNavigating(sender As Framework.UI.Navajo.Core.Interfaces.INavajoPage, sSource As String) As Boolean Implements INavigationEvents.OnNavigating
            Dim boReturn As Boolean = False
            If MyBase.Events.Item("Navigating") IsNot Nothing Then
                Dim args = New NavigatingCancelEventArgs(sSource)
                args.Cancel = False
                RaiseEvent Navigating(sender, args)
                boReturn = Not args.Cancel
            End If
            Return boReturn
        End Function

        ''' <summary>
        ''' Handlers are kept under the "Navigating" key of the base Events list and combined into
        ''' one multicast delegate.
        ''' </summary>
        Public Custom Event Navigating As NavigatingEventHandler(Of NavigatingCancelEventArgs) Implements INavigationEvents.Navigating
            AddHandler(value As NavigatingEventHandler(Of NavigatingCancelEventArgs))
                Dim hCurrent = DirectCast(MyBase.Events.Item("Navigating"), NavigatingEventHandler(Of NavigatingCancelEventArgs))
                If hCurrent Is Nothing Then
                    MyBase.Events.AddHandler("Navigating", value)
                Else
                    MyBase.Events.Item("Navigating") = [Delegate].Combine(hCurrent, value)
                End If
            End AddHandler
            RemoveHandler(value As NavigatingEventHandler(Of NavigatingCancelEventArgs))
                Dim hCurrent = DirectCast(MyBase.Events.Item("Navigating"), NavigatingEventHandler(Of NavigatingCancelEventArgs))
                If hCurrent Is Nothing Then
                    MyBase.Events.RemoveHandler("Navigating", value)
                Else
                    ' Delegate.Remove yields Nothing once the last handler is gone, which
                    ' OnNavigating then treats as no handler.
                    MyBase.Events.Item("Navigating") = [Delegate].Remove(hCurrent, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As NavigatingCancelEventArgs)
                ' Handlers run in subscription order on the same args, so a later handler sees,
                ' and can reset, an earlier Cancel.
                Dim hCurrent = DirectCast(MyBase.Events.Item("Navigating"), NavigatingEventHandler(Of NavigatingCancelEventArgs))
                If hCurrent IsNot Nothing Then
                    hCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region " Current object: Print Engine Manager "

        ''' <summary>
        ''' Reads and writes Parent.Library under "print.engine.{guid}.selected.machinery". With no
        ''' Current, the getter returns Nothing and the setter does nothing.
        ''' </summary>
        Public Overridable Property Selection As clPrintMachinery
            Get
                Dim vReturn As clPrintMachinery = Nothing
                If Me.Current IsNot Nothing Then
                    Dim sKey As String = String.Format("print.engine.{0}.selected.machinery", Me.Current.GUID.ToString())
                    vReturn = DirectCast(Me.Parent.Library(sKey), clPrintMachinery)
                End If
                Return vReturn
            End Get
            Protected Set(value As clPrintMachinery)
                If Me.Current IsNot Nothing Then
                    Dim sKey As String = String.Format("print.engine.{0}.selected.machinery", Me.Current.GUID.ToString())
                    Me.Parent.Library(sKey) = value
                End If
            End Set
        End Property

#End Region

#Region " absPage "

        Public Overrides Function Init() As Boolean
            Dim boReturn As Boolean = MyBase.Init()
            If boReturn Then
                ' Read after MyBase.Init, whose Sync has already stored the refreshed selection.
                Dim vSelection As clPrintMachinery = Me.Selection
                Using ENG As New clPrintEngineManager(Me.Parent)
                    Dim divTagState = ENG.GeneratePrintBannerState(vSelection)
                    Dim divTagErrors = ENG.GeneratePrintBannerErrors(vSelection)
                    If divTagState IsNot Nothing Then
                        ' The state banner goes under "print.engine.{guid}.banner" for the
                        ' selection's machine; each error banner uses the key the engine returns
                        ' with it.
                        Me(String.Format("print.engine.{0}.banner", vSelection.MachineryGuid.ToString())) = divTagState
                    End If
                    If divTagErrors IsNot Nothing AndAlso divTagErrors.Count > 0 Then
                        For Each kvp In divTagErrors
                            Me(kvp.Key) = kvp.Value
                        Next
                    End If
                End Using
            End If
            Return boReturn
        End Function

#End Region

#Region " ISyncObjectSearch "

        Public Overrides Function Sync() As Boolean
            If MyBase.Sync() Then
                Dim vSelection As clPrintMachinery = Me.Selection
                ' Both handlers are removed first, so exactly one of them is subscribed after each
                ' Sync.
                RemoveHandler Me.GeneratingContent, AddressOf pageMacPrint_GeneratingContent_Queue
                RemoveHandler Me.GeneratingContent, AddressOf pageMacPrint_GeneratingContent_Selection
                ' A read-only selection is shown as it is, without reloading the technical file.
                If vSelection IsNot Nothing AndAlso vSelection.IsReadOnly Then
                    AddHandler Me.GeneratingContent, AddressOf pageMacPrint_GeneratingContent_Queue
                Else
                    AddHandler Me.GeneratingContent, AddressOf pageMacPrint_GeneratingContent_Selection
                    Try
                        Dim FACT_FT = Me.Factory.Create(Of DataSet)("FascicoloTecnico")
                        Using CMD = New Jallavik.DataObjects.Library.DataObjectCommand("FillFT", Me.Current.GUID, "FascicoloTecnico", "Statistiche")
                            CMD.LoadParameters(String.Empty).ClearBeforeFill = False
                            CMD.LoadParameters("FascicoloTecnico").ClearBeforeFill = False
                            CMD.KeyType = Jallavik.DataObjects.Library.Enums.enKeyType.Parent
                            FACT_FT.Fill(Me.DataSource, CMD)
                        End Using
                        ' One timestamp covers the whole pass: the selection and every document
                        ' refreshed here get the same LastSync value.
                        Dim vStartQueue As DateTime = Now
                        ' A selection is created on the first Sync for this machine and kept
                        ' through the Finally block.
                        If vSelection Is Nothing Then vSelection = New clPrintMachinery(Me.Current.GUID)
                        vSelection.LastSync = vStartQueue
                        vSelection.FullName = Me.Current.FullName
                        ' Keeps rows whose Stato is set and is not 'HID'. Rows with a null Stato
                        ' are kept only when Tipo is one of the listed codes; for example, Stato
                        ' null with Tipo 'S10' is kept, while Stato 'HID' is dropped. Rows are
                        ' returned in ascending NodoSX order.
                        Dim sFilterFT As String = " Stato <> 'HID' OR (Stato IS NULL AND (Tipo = 'S10' OR Tipo = 'S20' OR Tipo = 'S30' OR Tipo = 'S40' OR Tipo = 'S50' OR Tipo = 'S60' OR Tipo = 'CAP')) "
                        Dim ftRows As cemfuDataSet.FascicoloTecnicoRow() = DirectCast(Me.DataSource.FascicoloTecnico.Select(sFilterFT, " NodoSX ASC "), cemfuDataSet.FascicoloTecnicoRow())
                        If ftRows IsNot Nothing AndAlso ftRows.Length Then
                            For Each rowFT In ftRows
                                Dim vFTGuid = rowFT.GUID
                                ' Documents are keyed by technical-file GUID, so an existing entry
                                ' keeps its report manager and is only refreshed below.
                                Dim vFTPrint = vSelection.Documents(vFTGuid)
                                If vFTPrint Is Nothing Then
                                    Dim argsDoc = FormManager(Of Macchine.Core.WinManager.WinManager).Current.GetFTDocArguments(rowFT)
                                    ' A row for which no document arguments are returned gets no
                                    ' print document and is skipped.
                                    If argsDoc IsNot Nothing Then
                                        Dim RepMan = FormManager(Of Macchine.Core.WinManager.WinManager).Current.GetFTReportManager(rowFT, argsDoc)
                                        vFTPrint = New clPrintDocument(argsDoc, vSelection)
                                        vFTPrint.ReportManager = RepMan
                                        vSelection.Documents(vFTGuid) = vFTPrint
                                    End If
                                End If
                                If vFTPrint IsNot Nothing Then
                                    ' A null NodoSX gives a DefaultOrder of 0.
                                    vFTPrint.DefaultOrder = If(rowFT.IsNodoSXNull, 0, rowFT.NodoSX)
                                    vFTPrint.FullName = rowFT.FullName
                                    vFTPrint.LastSync = vSelection.LastSync
                                End If
                            Next
                        End If
                    Catch ex As Exception
                        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                    Finally
                        ' Stores the selection even after a logged exception, so documents added
                        ' before the failure are kept.
                        Me.Selection = vSelection
                    End Try
                End If
            End If
            Return Me.isSync
        End Function

#End Region

    End Class

End Namespace
