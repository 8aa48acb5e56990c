' Abstract base for the machine pages. It takes a machine GUID from the page parameters, loads
' that machine and its related tables into a dataset owned by the page, and exposes the loaded row
' as Current along with the CRUD state flags. Init runs the base page Init and then Sync. If the
' machine cannot be loaded, Init shows a danger alert instead of marking the page initialised.
' Print, preview and export all go through ReportManager, which stays Nothing until a derived page
' assigns it. The sidebar menu is built once per machine and cached in the parent's Library under
' a key built from the GUID.
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Events

Namespace Home.Machinery

    Public MustInherit Class pageMacEmpty
        Inherits pageHomeEmpty
        Implements IDataCRUDOperations
        Implements IReportSystemSupportBase

#Region " Page states"

        ''' <summary>
        ''' Set only by Init: True after the base Init succeeded and Sync found the machine row,
        ''' False when the base Init fails.
        ''' </summary>
        Private boIsInit As Boolean
        Public Overridable Property isInit() As Boolean Implements IDataCRUDOperations.isInit
            Get
                Return boIsInit
            End Get
            Protected Set(value As Boolean)
                boIsInit = value
            End Set
        End Property

        ''' <summary>
        ''' True while no GUID has been parsed from the parameters; a GUID value that fails to parse
        ''' also leaves the page counted as new.
        ''' </summary>
        Public Overridable ReadOnly Property isNew() As Boolean Implements IDataCRUDOperations.isNew
            Get
                Return Me.Guid = Guid.Empty
            End Get
        End Property

        ''' <summary>
        ''' Mirrors the outcome of the last Sync, that is whether Current was found.
        ''' </summary>
        Private boIsSync As Boolean
        Public Overridable Property isSync() As Boolean Implements IDataCRUDOperations.isSync
            Get
                Return boIsSync
            End Get
            Protected Set(value As Boolean)
                boIsSync = value
            End Set
        End Property

        Private boIsModi As Boolean
        Public Overridable Property isModi() As Boolean Implements IDataCRUDOperations.isModi
            Get
                Return boIsModi
            End Get
            Protected Set(value As Boolean)
                boIsModi = value
            End Set
        End Property

        Private boIsDel As Boolean
        Public Overridable Property isDel() As Boolean Implements IDataCRUDOperations.isDel
            Get
                Return boIsDel
            End Get
            Protected Set(value As Boolean)
                boIsDel = value
            End Set
        End Property

#End Region

#Region " absPage "

        ''' <summary>
        ''' Sync is overridable, so a derived page's Sync override runs here, inside the base Init,
        ''' before the derived Init continues with its own setup.
        ''' </summary>
        Public Overrides Function Init() As Boolean Implements IDataCRUDOperations.Init
            If MyBase.Init() Then
                If Not Sync() Then
                    Dim sTitle As String = Framework.App.BaseApp.GetString("Impossibile caricare la macchina")
                    Dim sMessage As String = Framework.App.BaseApp.GetString("Non è stato possibile caricare i dati della macchina specificata dal database.")
                    Dim tagMessage As New Navajo.Base.tagP
                    Dim tagTitle As New Navajo.Base.tagH(4)
                    Dim tagIcon As New Gentelella.Base.tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_exclamation_circle)
                    Dim tagAlert As New Web.Core.Bootstrap.Components.tagBsDivAlert(Web.Core.Bootstrap.Core.Enums.enBsAlertOptions.alert_danger)
                    tagMessage.Tags.Append(sMessage, Navajo.Core.Enums.enStringContent.Dirty)
                    tagTitle.Tags.Add(tagIcon)
                    tagTitle.Tags.Append(" " & sTitle, Navajo.Core.Enums.enStringContent.Dirty)
                    tagAlert.Tags.AddRange(New Object() {tagTitle, tagMessage}, False)
                    ' The alert is stored under the key "ie" for the page to render. isInit is not
                    ' touched on this branch, so Init returns whatever it held before, which is
                    ' False on a fresh page.
                    Me("ie") = tagAlert
                Else
                    Me.isInit = True
                End If
            Else
                Me.isInit = False
            End If
            Return Me.isInit
        End Function

        ''' <summary>
        ''' This base page does not create new machines and returns False unless a derived page
        ''' overrides it.
        ''' </summary>
        Public Overridable Function NewItem() As Boolean Implements IDataCRUDOperations.NewItem
            Return False
        End Function

#End Region

#Region " ISyncObjectSearch "

        ''' <summary>
        ''' Loads the norm catalogue and then the machine graph into DataSource. It succeeds only
        ''' when the row with Me.Guid is found afterwards.
        ''' </summary>
        Public Overridable Function Sync() As Boolean Implements IDataCRUDOperations.Sync

            Dim boReturn As Boolean = False
            ' Cleared first so that a failed or empty load never leaves the previous machine in
            ' Current.
            Me.Current = Nothing
            Try
                Dim FACT_MACCHINE = Me.Factory.Create(Of DataSet)("Macchina")
                Dim FACT_NORME = Me.Factory.Create(Of DataSet)("Norma")

                ' Norma is filled with no key (KeyType Unknown), so the whole catalogue is loaded
                ' regardless of which machine is shown.
                Using CMD = New Jallavik.DataObjects.Library.DataObjectCommand("FillNorme", Nothing, "Norma", "Statistiche")
                    CMD.LoadParameters(String.Empty).ClearBeforeFill = True
                    CMD.KeyType = Jallavik.DataObjects.Library.Enums.enKeyType.Unknown
                    FACT_NORME.Fill(Me.DataSource, CMD)
                End Using

                Using CMD = New Jallavik.DataObjects.Library.DataObjectCommand("FillMacchina", Me.Guid, "Macchina", "relMacchinaNorma", "FascicoloTecnico", "ReportHeaderViewer", "Statistiche")
                    ' ClearBeforeFill on the default, relMacchinaNorma and FascicoloTecnico tables
                    ' empties them before refilling. Calling Sync again therefore does not pile up
                    ' rows from an earlier call.
                    CMD.LoadParameters(String.Empty).ClearBeforeFill = True
                    CMD.LoadParameters("relMacchinaNorma").ClearBeforeFill = True
                    CMD.LoadParameters("FascicoloTecnico").ClearBeforeFill = True
                    CMD.KeyType = Jallavik.DataObjects.Library.Enums.enKeyType.Item
                    FACT_MACCHINE.Fill(Me.DataSource, CMD)
                End Using

                Me.Current = Me.DataSource.Macchina.FindByGUID(Me.Guid)

            Catch ex As Exception
                ' Exceptions are logged, not rethrown. The False set here is overwritten in
                ' Finally, where the result depends only on whether Current was set.
                boReturn = False
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                boReturn = (Me.Current IsNot Nothing)
                Me.isSync = boReturn
            End Try

            Return boReturn

        End Function

        ''' <summary>
        ''' Saves the Macchina, relMacchinaNorma and Statistiche tables of DataSource. It returns
        ''' True only when Update throws nothing, and errors are logged. An empty Guid is passed as
        ''' Nothing, so the command gets no key for a machine that is not yet stored.
        ''' </summary>
        Public Overridable Function UpdateItem() As Boolean Implements IDataCRUDOperations.UpdateItem
            Dim boReturn As Boolean = False
            Try
                Dim FACT_MACCHINE = Me.Factory.Create(Of DataSet)("Macchina")
                Using CMD = New Jallavik.DataObjects.Library.DataObjectCommand("UpdateMacchine", If(Me.Guid <> Guid.Empty, Me.Guid, Nothing), "Macchina", "relMacchinaNorma", "Statistiche")
                    FACT_MACCHINE.Update(Me.DataSource, CMD)
                End Using
                boReturn = True
            Catch ex As Exception
                boReturn = False
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return boReturn
        End Function

#End Region

#Region " IReportSystemSupportBase "

        Private rptReportManager As absReportMan
        Public Property ReportManager As absReportMan Implements IReportSystemSupportBase.ReportManager
            Get
                Return Me.rptReportManager
            End Get
            Protected Set(value As absReportMan)
                Me.rptReportManager = value
            End Set
        End Property

        ''' <summary>
        ''' Prints only when a report manager exists and allows printing, a report is chosen, and
        ''' the preparing step is not cancelled; if any step fails it returns False. PrintPreview
        ''' and ExportMe follow the same chain and differ only in the permission flag and the final
        ''' call, with ExportMe also checking CanPrint.
        ''' </summary>
        Public Function PrintMe() As Boolean Implements IReportSystemSupportBase.PrintMe
            Dim boReturn As Boolean = False
            If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                Dim rEL = Me.ReportManager.ChooseReportExtended()
                If rEL IsNot Nothing Then
                    Dim args = New ReportManagerParametersCancelEventArgs(rEL, Me.DataSource)
                    ' The handlers receive the chosen report and DataSource; a False result stops
                    ' the print.
                    If Me.ReportManager.OnPreparingDataForReport(args) Then
                        boReturn = Me.ReportManager.PrintReport()
                    End If
                End If
            End If
            Return boReturn
        End Function

        Public Function PrintPreview() As Boolean Implements IReportSystemSupportBase.PrintPreview
            Dim boReturn As Boolean = False
            If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrintPreview Then
                Dim rEL = Me.ReportManager.ChooseReportExtended()
                If rEL IsNot Nothing Then
                    Dim args = New ReportManagerParametersCancelEventArgs(rEL, Me.DataSource)
                    If Me.ReportManager.OnPreparingDataForReport(args) Then
                        boReturn = Me.ReportManager.PrintPreview()
                    End If
                End If
            End If
            Return boReturn
        End Function

        Public Function ExportMe() As Boolean Implements IReportSystemSupportBase.ExportMe
            Dim boReturn As Boolean = False
            If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                Dim rEL = Me.ReportManager.ChooseReportExtended()
                If rEL IsNot Nothing Then
                    Dim args = New ReportManagerParametersCancelEventArgs(rEL, Me.DataSource)
                    If Me.ReportManager.OnPreparingDataForReport(args) Then
                        boReturn = Me.ReportManager.ExportReport()
                    End If
                End If
            End If
            Return boReturn
        End Function

        ''' <summary>
        ''' Sharing is not offered here; the result is always False.
        ''' </summary>
        Public Function ShareMe() As Boolean Implements IReportSystemSupportBase.ShareMe
            Return False
        End Function

#End Region

#Region " Navajo UI "

        ''' <summary>
        ''' Stays empty until the Parameters setter parses a GUID. It drives isNew, the Sync key and
        ''' the sidebar cache key.
        ''' </summary>
        Private gGuid As Guid = Guid.Empty
        Public Overridable Property Guid As Guid
            Get
                Return Me.gGuid
            End Get
            Protected Set(value As Guid)
                Me.gGuid = value
            End Set
        End Property

        Private rowCurrent As cemfuDataSet.MacchinaRow = Nothing
        Public Overridable Property Current As cemfuDataSet.MacchinaRow
            Get
                Return Me.rowCurrent
            End Get
            Protected Set(value As cemfuDataSet.MacchinaRow)
                Me.rowCurrent = value
            End Set
        End Property

        ''' <summary>
        ''' Created on first access and kept for the life of the page, so every Fill and Update of
        ''' this page and its subclasses works on this one dataset.
        ''' </summary>
        Private dsDataSource As cemfuDataSet = Nothing
        Public Overridable ReadOnly Property DataSource As cemfuDataSet
            Get
                If Me.dsDataSource Is Nothing Then
                    Me.dsDataSource = New cemfuDataSet
                End If
                Return Me.dsDataSource
            End Get
        End Property

        Public Overrides Property Parameters As Generic.Dictionary(Of String, String)
            Get
                Return MyBase.Parameters
            End Get
            Set(value As Generic.Dictionary(Of String, String))
                ' The base receives the dictionary first, so it is stored even when the GUID fails
                ' to parse. A missing GUID key leaves Guid unchanged, while a malformed value
                ' resets it to Guid.Empty.
                MyBase.Parameters = value
                Try
                    If value IsNot Nothing AndAlso value.ContainsKey("GUID") Then
                        Me.Guid = New Guid(value("GUID"))
                    End If
                Catch ex As Exception
                    Me.Guid = Guid.Empty
                End Try
            End Set
        End Property

        ''' <summary>
        ''' With no machine, the base menu is used. Otherwise one menu per machine is built through
        ''' CreateTag, with the GUID as its only parameter, and kept in Parent.Library under
        ''' "/home/mac:SidebarMenu:{guid}" so later requests for the same machine reuse it.
        ''' </summary>
        Public Overrides Property SidebarMenu As Navajo.Core.Interfaces.INavajoTag
            Get
                Dim tagReturn As Navajo.Core.Interfaces.INavajoTag
                If Me.Guid = Guid.Empty Then
                    tagReturn = MyBase.SidebarMenu
                Else
                    Dim sKey = String.Format("/home/mac:SidebarMenu:{0}", Me.Guid.ToString)
                    Dim vTagStorage = Me.Parent.Library(sKey)
                    If vTagStorage Is Nothing Then
                        Dim params As New List(Of String)() From {
                            Me.Guid.ToString()
                        }
                        vTagStorage = Me.Parent.CreateTag(Of Navajo.Core.Interfaces.INavajoTag)("/home/*.*:SidebarMenu", "HOME.MAC.SIDEBAR", Me.Parent, Nothing, params)
                        Me.Parent.Library(sKey) = vTagStorage
                    End If
                    tagReturn = DirectCast(vTagStorage, Navajo.Core.Interfaces.INavajoTag)
                End If
                Return tagReturn
            End Get
            Protected Set(value As Navajo.Core.Interfaces.INavajoTag)
                ' Writes the same cache key the getter reads, so a value set here replaces the
                ' cached menu for this machine.
                If Me.Guid = Guid.Empty Then
                    MyBase.SidebarMenu = value
                Else
                    Dim sKey = String.Format("/home/mac:SidebarMenu:{0}", Me.Guid.ToString)
                    Me.Parent.Library(sKey) = value
                End If
            End Set
        End Property

#End Region

#Region " Data Object Factory "

        Private cFactory As Global.Jallavik.DataObjects.Library.DataObjectFactory = Nothing
        ''' <summary>
        ''' Built on first use with the "cemfu.sqlclient" provider name and the application
        ''' directory, then reused by Sync, UpdateItem and derived pages.
        ''' </summary>
        Protected Overridable ReadOnly Property Factory As Global.Jallavik.DataObjects.Library.DataObjectFactory
            Get
                If Me.cFactory Is Nothing Then
                    Me.cFactory = New Global.Jallavik.DataObjects.Library.DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
                End If
                Return Me.cFactory
            End Get
        End Property

#End Region

    End Class

End Namespace
