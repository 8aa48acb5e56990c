Imports Jallavik.Framework.App
Imports Jallavik.ADR.Datasets

Namespace Core
Public Class frmHome

    ''' <summary> 
    ''' Control that manages opacity effects 
    ''' </summary> 
    Dim pnl As Jallavik.Framework.UI.ucTransPanel = Nothing

    'Animates the opacity from 0% to 100% or reversed 
    ''' <summary> 
    ''' Percentage value of an increment of each shift of 50 ms during the arrival of the forms
    ''' </summary> 
    Dim dblOpacityIncrement As Double = 0.05
    ''' <summary>
    ''' Percentage value of a decrease of each shift of 50 ms during the output of the form 
    ''' </summary>
    Dim dblOpacityDecrement As Double = 0.08
    ''' <summary>
    ''' Interval in milliseconds at which the timer is triggered
    ''' </summary>
    Const TIMER_INTERVAL As Integer = 50

    ''' <summary>
    ''' Stores if the app is running into a terminal server session: the animation crash leads to a bug in MDI childs
    ''' </summary>
    Private boTerminalServerSession As Boolean = SystemInformation.TerminalServerSession

#Region "Dichiarazione eventi"
    ''' <summary>
    ''' Evento scatenato quando si invia un comando dalla home
    ''' </summary>
    ''' <param name="sNomeComando">Nome mnemonico del comando selezionato</param>
    ''' <remarks></remarks>
    Public Event eComandoHome(ByVal sNomeComando As String)

    ''' <summary>
    ''' Evento scatenato quando si chiede di aprire un documento recente
    ''' </summary>
    ''' <param name="sTipoDOC">Tipo di documento </param>
    ''' <param name="gGUID">GUID del documento da aprire</param>
    ''' <remarks></remarks>
    Public Event eApriRecente(ByVal sTipoDOC As String, ByVal gGUID As System.Guid)

    ''' <summary>
    ''' Evento scatenato quando si chiede alla Maschera di caricare la lista dei dati visibili nella Home
    ''' </summary>
    ''' <remarks></remarks>
    Public Event eCiSonoRecenti(ByRef boSync As Boolean)
#End Region

    Public Sub New()
        InitializeComponent()

        BaseApp.FixDefaultFont(Me.Controls)
        If BaseApp.Current.ThemeMan IsNot Nothing Then
            BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        End If

        ' Only the English header differs; every other language keeps the default image.
        If BaseApp.Localisation.ToLowerInvariant() = "en" Then
            picIco.Image = My.Resources.homeHeaderEN
        End If

        Me.Text = Me.Text & " - " & BaseApp.Current.WindowsTitle

        ' Each key is set by index, so these adds must stay in this order; the image getter looks
        ' images up by these keys.
        Jallavik.Framework.UI.Icons.ImagelistFixed.AddFromImage(My.Resources.docONUs32, il32)
        il32.Images.SetKeyName(0, "docONU")
        Jallavik.Framework.UI.Icons.ImagelistFixed.AddFromImage(My.Resources.docCERs32, il32)
        il32.Images.SetKeyName(1, "docCALVIVAN")
        Jallavik.Framework.UI.Icons.ImagelistFixed.AddFromImage(My.Resources.docESEs32, il32)
        il32.Images.SetKeyName(2, "docESE")

        lisRecenti.OwnerDraw = True
        ' The image is attached to colCI, the tile column bound to the CI aspect.
        colCI.ImageGetter = New BrightIdeasSoftware.ImageGetterDelegate(AddressOf priDocumentImageGetter)

        ' In a terminal server session the form starts fully opaque, so the fade-in branch has
        ' nothing to do.
        If Not boTerminalServerSession Then
            Me.Opacity = 0
        End If

        timUPD.Interval = TIMER_INTERVAL
        timUPD.Start()
    End Sub

#Region "Property pubbliche"
    ReadOnly Property SelectedDocument() As clRecentDocument
        Get
            ' MultiSelect is False, so there is at most one selected object.
            If lisRecenti.SelectedObject IsNot Nothing Then
                Return DirectCast(lisRecenti.SelectedObject, clRecentDocument)
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "Subroutine private"

    Private Function Sync() As Boolean
        Dim objRecents As New List(Of clRecentDocument)(20)

        Try
            Dim docONU As New adrfuDataSet.docEsenzioneDataTable
            Dim docCALVIVAN As New adrfuDataSet.docSchedaDataTable

            '########### Read data in
            Using doct As New adrfuDataSetTableAdapters.docSchedaTableAdapter
                doct.FillByRecenti(docCALVIVAN)
            End Using
            Using doct As New adrfuDataSetTableAdapters.docEsenzioneTableAdapter
                doct.FillByRecenti(docONU)
            End Using

            For Each oRow As adrfuDataSet.docSchedaRow In docCALVIVAN.Rows
                ' A missing CI shows the localized no-name text, and a missing dtDoc falls back to
                ' the creation date.
                Dim vRecent As New clRecentDocument(oRow.GUID, If(oRow.IsCINull, BaseApp.GetString("<senzanome>"), oRow.CI), If(oRow.IsdtDocNull, oRow.dtCreazione, oRow.dtDoc), "DOC")
                objRecents.Add(vRecent)
            Next

            ' These rows are appended after the docScheda rows, and SetObjects replaces the whole
            ' list.
            For Each oRow As adrfuDataSet.docEsenzioneRow In docONU.Rows
                Dim vRecent As New clRecentDocument(oRow.GUID, If(oRow.IsCINull, BaseApp.GetString("<senzanome>"), oRow.CI), If(oRow.IsdtDocNull, oRow.dtCreazione, oRow.dtDoc), "docESE")
                objRecents.Add(vRecent)
            Next

            '########## Show data
            lisRecenti.SetObjects(objRecents)

        Catch ex As Exception
            ' On failure the list keeps its previous contents, because SetObjects is not reached.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Function

#End Region

#Region "Subroutine pubbliche"

    ''' <summary>
    ''' Chiude la Form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseForm()
        CloseForm(False)
    End Sub

    ''' <summary>
    ''' Chiude la Form
    ''' </summary>
    ''' <param name="boBrutally">Se True chiude immediatamente senza effetti di attenuazione</param>
    ''' <remarks></remarks>
    Public Sub CloseForm(ByVal boBrutally As Boolean)
        Try
            ' This returns early on a disposed form, so calls after the form has closed do
            ' nothing.
            If Me Is Nothing OrElse Me.IsDisposed Then
                Exit Sub
            End If

            If Not boBrutally Then
                ' A gentle close only flips the step to -0.08; the running timer does the fade and
                ' the Close, so timUPD must keep ticking for this path to close the form.
                dblOpacityIncrement = dblOpacityDecrement * -1
            Else
                Me.Close()
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
#End Region

#Region "Subroutine tasti"

    Private Sub pic_MouseEnter(sender As Object, e As EventArgs) Handles picReportONU.MouseEnter, picNewCALVIVAN.MouseEnter, picNewESE.MouseEnter, picNewONU.MouseEnter, picArchivioCALVIVAN.MouseEnter, picArchivioCLA.MouseEnter, picArchivioONU.MouseEnter, picArchivioESE.MouseEnter, picRubrica.MouseEnter, picInfoEti.MouseEnter, picInfoNor.MouseEnter, picInfoRSS.MouseEnter
        Dim picIndicator As PictureBox = DirectCast(sender, PictureBox)
        picIndicator.BackgroundImageLayout = ImageLayout.Center
        picIndicator.BackgroundImage = My.Resources.homeSelect128x80
    End Sub

    Private Sub pic_MouseLeave(sender As Object, e As EventArgs) Handles picReportONU.MouseLeave, picNewCALVIVAN.MouseLeave, picNewESE.MouseLeave, picNewONU.MouseLeave, picArchivioCALVIVAN.MouseLeave, picArchivioCLA.MouseLeave, picArchivioONU.MouseLeave, picArchivioESE.MouseLeave, picRubrica.MouseLeave, picInfoEti.MouseLeave, picInfoNor.MouseLeave, picInfoRSS.MouseLeave
        DirectCast(sender, PictureBox).BackgroundImage = Nothing
    End Sub

    Private Sub pic_Click(sender As Object, e As EventArgs) Handles picReportONU.Click, picNewCALVIVAN.Click, picNewESE.Click, picNewONU.Click, picArchivioCALVIVAN.Click, picArchivioCLA.Click, picArchivioONU.Click, picArchivioESE.Click, picRubrica.Click, picInfoEti.Click, picInfoNor.Click, picInfoRSS.Click
        Dim picSender As PictureBox = DirectCast(sender, PictureBox)
        ' The command is the control Name, such as "picNewCALVIVAN", so renaming a picture box changes
        ' the command text the subscribers receive.
        RaiseEvent eComandoHome(picSender.Name.ToString)
        CloseForm()
    End Sub

    Private Sub frmHome_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Dim boSync As Boolean = False
            ' A handler sets boSync ByRef to ask for a reload, which happens on every activation.
            RaiseEvent eCiSonoRecenti(boSync)

            If boSync Then
                Sync()
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub frmHome_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Saves MostraFrmHome, which the checkbox binding updates as soon as it is clicked.
        My.Settings.Save()
    End Sub

    Private Function priDocumentImageGetter(ByVal rowObject As Object) As Object
        Dim row As clRecentDocument = DirectCast(rowObject, clRecentDocument)
        ' A sheet ("DOC") gets the "docONU" key, any other row its Tipo; each must match a name
        ' set in the constructor.
        Return If(row.Tipo = "DOC", "docONU", row.Tipo)
    End Function

    Private Sub lisRecenti_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lisRecenti.ItemSelectionChanged
    End Sub

    Private Sub lisRecenti_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lisRecenti.MouseDoubleClick
        If SelectedDocument IsNot Nothing Then
            ' Tipo carries whatever Sync passed as the fourth argument: "DOC" opens a sheet, any
            ' other kind an exemption.
            RaiseEvent eApriRecente(SelectedDocument.Tipo, SelectedDocument.GUID)
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' Fades in by adding the positive step until Opacity reaches 1. CloseForm makes the step
    ''' negative, so later ticks fade out and call Close once Opacity is 0. At 50 ms a tick, fading
    ''' in from 0 takes 20 ticks (about 1 s) and fading out takes 13 ticks (about 650 ms).
    ''' </summary>
    Private Sub timUPD_Tick(sender As Object, e As EventArgs) Handles timUPD.Tick
        Try
            If dblOpacityIncrement > 0 Then
                'Fade in
                If Me.Opacity < 1 Then
                    Me.Opacity += dblOpacityIncrement
                End If
            ElseIf Me.Opacity > 0 Then
                'Fade out
                Me.Opacity += dblOpacityIncrement
            Else
                'Close
                Me.Close()
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region "Classe clRecentDocument"
    ''' <summary>
    ''' Immutable row object. The CI and LastModified property names are the column AspectNames, so
    ''' renaming them empties those tile lines.
    ''' </summary>
    Public Class clRecentDocument
        Dim gGUID As Guid
        Dim sCI As String
        Dim dtLastModified As Date
        Dim sTipo As String

        Public ReadOnly Property GUID() As Guid
            Get
                Return gGUID
            End Get
        End Property

        Public ReadOnly Property CI As String
            Get
                Return sCI
            End Get
        End Property

        Public ReadOnly Property LastModified As Date
            Get
                Return dtLastModified
            End Get
        End Property

        Public ReadOnly Property Tipo As String
            Get
                Return sTipo
            End Get
        End Property

        Public Sub New(ByVal gNewGUID As Guid, ByVal sNewCI As String, ByVal dtNewLastModified As Date, ByVal sNewTipo As String)
            gGUID = gNewGUID
            sCI = sNewCI
            dtLastModified = dtNewLastModified
            sTipo = sNewTipo
        End Sub
    End Class
#End Region

End Class

End Namespace
