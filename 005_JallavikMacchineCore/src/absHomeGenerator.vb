' The base of the program's home pages (clHomeGenerator, clHomeGeneratorClassic):
' what frmHome, frmHomeMacchina and frmHomeSearch hold as htmGen. A generator writes the page into
' sbDocumentText and the temp file that the browser shows, keeps the page's named elements in FavouriteNodes, and
' turns the links that the page's user clicks into these events for the window that shows it.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Macchine.Datasets
Imports DOL.DHtml.DHtmlParser
Imports DOL.DHtml.DHtmlParser.Node

<ComVisible(True)>
Public MustInherit Class absHomeGenerator

#Region " Enums "

    ''' <summary>The kind of window an object link of the page opens (the Finestra part of http://object.cem/...).</summary>
    Public Enum enTipoFinestraLink As Integer
        NonApplicabile = 0
        Proprieta = 1
        Gestione = 2
        Documento = 3
        Home = 4
    End Enum

    ''' <summary>The pages of the home menu (the path of http://menu.cem/...).</summary>
    Public Enum enHomeMenu As Integer
        Home = 0
        MacchineRecenti = 1
        MacchineDaTerminare = 2
        Normativa = 3
        Amministrazione = 4
        Store = 5
        News = 6
        LinkEsterni = 7
    End Enum

    ''' <summary>The pages of a machine's home.</summary>
    Public Enum enHomeMacchina As Integer
        Home = 0
        NormeApplicate = 1
        FascicoloTecnico = 2
        Documentazione = 3
        Manutenzione = 4
        StatoAvanzamento = 5
        LinkEsterni = 6
    End Enum

#End Region

#Region " Events "

    Public Event eOpenForm As EventHandler(Of OpenFormEventArgs)
    Public Event eOpenTreeNode As EventHandler(Of OpenFormEventArgs)
    Public Event eRefresh(ByVal iPageNumber As Integer)
    Public Event eRefreshNode(ByVal sNodeName As String)
    Public Event eAbortBackgroundThread As EventHandler(Of CancelEventArgs)
    Public Event eOpenWIN(ByVal sWIN As String, ByVal sGUID As String, ByRef ds As cemfuDataSet, ByRef iRitorno As DialogResult)

    Protected Overridable Sub OnOpenDOC(ByVal sOggetto As String, ByVal gGUID As Guid)
        RaiseEvent eOpenForm(Me, New OpenDocFormEventArgs(sOggetto, gGUID))
    End Sub

    Protected Overridable Sub OnOpenDOC(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal dicParameters As Dictionary(Of String, Object))
        RaiseEvent eOpenForm(Me, New OpenDocFormEventArgs(sOggetto, gGUID, dicParameters))
    End Sub

    Protected Overridable Sub OnOpenPRO(ByVal sOggetto As String, ByVal gGUID As Guid)
        RaiseEvent eOpenForm(Me, New OpenProFormEventArgs(sOggetto, gGUID))
    End Sub

    Protected Overridable Sub OnOpenMAN(ByVal sOggetto As String, ByVal sOggettoParent As String, ByVal sWhere As String, ByVal dicParameters As Dictionary(Of String, Object))
        RaiseEvent eOpenForm(Me, New OpenManFormEventArgs(sOggetto, sOggettoParent, sWhere, dicParameters))
    End Sub

    ''' <summary>Asks the window to show the node of the object in its tree (the GUIDSEL parameter).</summary>
    Protected Overridable Sub OnOpenTreeNode(ByVal sOggetto As String, ByVal gGUID As Guid)
        RaiseEvent eOpenTreeNode(Me, New OpenDocFormEventArgs(sOggetto, New Dictionary(Of String, Object) From {{"GUIDSEL", gGUID}}))
    End Sub

    Protected Overridable Sub OnOpenTreeNode(ByVal gGUID As Guid)
        Me.OnOpenTreeNode(String.Empty, gGUID)
    End Sub

    Protected Overridable Sub OnOpenWIN(ByVal sWIN As String, ByVal sGUID As String, ByRef ds As cemfuDataSet, ByRef iRitorno As DialogResult)
        RaiseEvent eOpenWIN(sWIN, sGUID, ds, iRitorno)
    End Sub

    Protected Overridable Sub OnRefresh(ByVal iPageNumber As Integer)
        RaiseEvent eRefresh(iPageNumber)
    End Sub

    Protected Overridable Sub OnRefreshNode(ByVal sNodeName As String)
        RaiseEvent eRefreshNode(sNodeName)
    End Sub

    ''' <summary>Asks the window whether the background work may stop; False when a handler cancelled.</summary>
    Protected Overridable Function OnAbortBackgroundThread() As Boolean
        Dim e As New CancelEventArgs(False)
        RaiseEvent eAbortBackgroundThread(Me, e)
        Return Not e.Cancel
    End Function

#End Region

#Region " Page "

    Private sTempFile As String = String.Empty
    Private dsSource As cemfuDataSet = Nothing
    Private gMacchina As Guid = Guid.Empty
    Private dicFavouriteNodes As Dictionary(Of String, DHtmlElement) = Nothing

    ''' <summary>The text of the page being written.</summary>
    Protected sbDocumentText As StringBuilder = Nothing

    ''' <summary>The file the browser navigates to after Init.</summary>
    Public Overridable Property TempFile() As String
        Get
            Return sTempFile
        End Get
        Protected Set(ByVal value As String)
            sTempFile = value
        End Set
    End Property

    ''' <summary>The page as text, shown when Init fails.</summary>
    Public Overridable ReadOnly Property DocumentText() As String
        Get
            Return If(sbDocumentText Is Nothing, String.Empty, sbDocumentText.ToString)
        End Get
    End Property

    ''' <summary>The machines, norms and statistics the pages show, filled by SyncMacchine.</summary>
    Public Overridable Property DataSource() As cemfuDataSet
        Get
            If dsSource Is Nothing Then dsSource = New cemfuDataSet
            Return dsSource
        End Get
        Set(ByVal value As cemfuDataSet)
            dsSource = value
        End Set
    End Property

    ''' <summary>The machine of a machine's home; Guid.Empty for the program's home.</summary>
    Public Overridable Property GUIDMacchina() As Guid
        Get
            Return gMacchina
        End Get
        Set(ByVal value As Guid)
            gMacchina = value
        End Set
    End Property

    ''' <summary>The page's elements kept by name (id) for rewriting; Nothing for a name not kept.</summary>
    Protected Overridable Property FavouriteNodes(ByVal sKey As String) As DHtmlElement
        Get
            Dim domn As DHtmlElement = Nothing
            If dicFavouriteNodes IsNot Nothing Then dicFavouriteNodes.TryGetValue(sKey, domn)
            Return domn
        End Get
        Set(ByVal value As DHtmlElement)
            If dicFavouriteNodes Is Nothing Then dicFavouriteNodes = New Dictionary(Of String, DHtmlElement)
            dicFavouriteNodes(sKey) = value
        End Set
    End Property

    ''' <summary>The HTML inside a kept element of the page ("pages", "status", "results" ...), which the window
    ''' writes back into its document when the generator asks it to refresh that node; a "content." prefix names
    ''' an element kept under its own id. Empty for an element not kept.</summary>
    Default Public ReadOnly Property NodeHTML(ByVal sNodeName As String) As String
        Get
            Dim domn As DHtmlElement = Me.FavouriteNodes(sNodeName)
            If domn Is Nothing AndAlso sNodeName.StartsWith("content.") Then domn = Me.FavouriteNodes(sNodeName.Substring(8))
            If domn Is Nothing Then Return String.Empty
            Dim sb As New StringBuilder()
            For Each n As DHtmlNode In domn.Nodes
                sb.Append(n.HTML)
            Next
            Return sb.ToString()
        End Get
    End Property

    ''' <summary>The nodes of an HTML fragment.</summary>
    Protected Overridable Function FastParser(ByVal sHTML As String) As DHtmlNodeCollection
        Return New DHtmlGeneralParser().Parse(sHTML)
    End Function

#End Region

#Region " Search results "

    ''' <summary>The risk assessment (docFTVR) that holds a card (docFTVRScheda), read into DataSource when missing.</summary>
    Protected Overridable Function proGetVRGUID(ByVal gGUIDScheda As Guid) As Guid
        Dim row As cemfuDataSet.docFTVRSchedaRow = Me.DataSource.docFTVRScheda.FindByGUID(gGUIDScheda)
        If row Is Nothing Then
            Me.proFill("docFTVRScheda", gGUIDScheda)
            row = Me.DataSource.docFTVRScheda.FindByGUID(gGUIDScheda)
        End If
        Return If(row Is Nothing, Guid.Empty, row.GUIDP_DOC)
    End Function

    ''' <summary>The card (docFTVRScheda) that holds a risk (docFTVRSchedaAR), read into DataSource when missing.</summary>
    Protected Overridable Function proGetVRSchedaGUID(ByVal gGUIDSchedaAR As Guid) As Guid
        Dim row As cemfuDataSet.docFTVRSchedaARRow = Me.DataSource.docFTVRSchedaAR.FindByGUID(gGUIDSchedaAR)
        If row Is Nothing Then
            Me.proFill("docFTVRSchedaAR", gGUIDSchedaAR)
            row = Me.DataSource.docFTVRSchedaAR.FindByGUID(gGUIDSchedaAR)
        End If
        Return If(row Is Nothing, Guid.Empty, row.GUIDP_VRScheda)
    End Function

    Private Sub proFill(ByVal sTable As String, ByVal gGUID As Guid)
        Dim oDo As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)(sTable)
        Using cmd As New Global.Jallavik.DataObjects.Library.DataObjectCommand("Fill", gGUID, sTable) With {
            .KeyType = Global.Jallavik.DataObjects.Library.Enums.enKeyType.Item
        }
            cmd.LoadParameters.ClearBeforeFill = False
            oDo.Fill(Me.DataSource, cmd)
        End Using
    End Sub

#End Region

#Region " Generator "

    Protected MustOverride ReadOnly Property Factory() As Global.Jallavik.DataObjects.Library.DataObjectFactory

    ''' <summary>Writes the home page (the program's or, with GUIDMacchina set, a machine's) starting at a page.</summary>
    Public MustOverride Function Init(ByVal iStartupPage As Integer) As Boolean
    Public MustOverride Function Init() As Boolean
    ''' <summary>Writes the search page of a search engine.</summary>
    Public MustOverride Function Init(ByRef cExternalEngine As absSearchEngine) As Boolean

    Public MustOverride Function SyncMacchine() As Boolean
    Public MustOverride Function UpdateMacchine() As Boolean

    ''' <summary>Follows a link of the page; False for a link the generator leaves to the browser.</summary>
    Public MustOverride Function Navigate(ByVal uURL As System.Uri) As Boolean

    Public MustOverride Function GoToPage(ByVal iPagina As Integer, ByVal boAutoRefresh As Boolean, ByVal ParamArray sPara() As String) As Boolean

    Public Overridable Function GoToPage(ByVal iPagina As Integer) As Boolean
        Return Me.GoToPage(iPagina, True)
    End Function

    Public MustOverride Sub Reset()

#End Region

End Class
