' Lets the system user's authorizations be edited in a grid and, if requested, written back to
' that user's file. At runtime the constructor creates the grid and applies font, help and theme
' settings. Load then gives the grid localized group descriptions and initializes it for the
' system user. Only a grid that initializes is shown and made writable. OK saves the
' authorizations when the save box is ticked, and help requests from the grid open HTML pages
' named after the requested topic.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Users

Namespace Users
Public Class frmAutSistema
    Implements IAppWinStyle

#Region " Variabili private "

    ' Griglia autorizzazioni
    Private grdAut As Global.Jallavik.Framework.UI.Users.ucAutorizzazioni = Nothing

#End Region

#Region " Costruttori "

    ''' <summary>
    ''' The grid is created, and font, help and theme are applied, only outside design mode.
    ''' </summary>
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiunge le inizializzazioni dopo la chiamata a InitializeComponent()
        If Not BaseApp.DesignMode Then

            ' Griglia autorizzazioni
            grdAut = New Framework.UI.Users.ucAutorizzazioni

            ' FIX font
            BaseApp.FixDefaultFont(Controls)

            ' Help file
            hlpProv.HelpNamespace = BaseApp.HelpFile

            ' Applica lo stile grafico
            If BaseApp.Current.ThemeMan IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)

            ' Icone nella grid
            grdAut.ImageList = Framework.UI.Icons.absIconManager.Current.CreateImageList("AutorizzazioneValore", Framework.UI.Icons.enIconState.IconOnly, Framework.UI.Icons.enIconSize.Size16x16, True)

        End If
    End Sub

    ''' <summary>
    ''' The dictionary keys are authorization group identifiers, and each is paired with its
    ''' localized description for the grid.
    ''' </summary>
    Private Sub frmAutSistema_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Descrizioni dei gruppi autorizzativi 
        Dim autDescrizioni As New Dictionary(Of String, String) From {
        {"norCartello", BaseApp.GetString("aut.norcartello")},
        {"Norma", BaseApp.GetString("aut.norma")},
        {"norPericolo", BaseApp.GetString("aut.norpericolo")},
        {"Requisito", BaseApp.GetString("aut.requisito")},
        {"Societa", BaseApp.GetString("aut.societa")},
        {"Utente", BaseApp.GetString("aut.utente")},
        {"report.print", BaseApp.GetString("aut.report.print")},
        {"1", BaseApp.GetString("aut.1")},
        {"2", BaseApp.GetString("aut.2")}}

        ' Init della griglia
        grdAut.Utente = clUtente.SystemUser
        ' On failure the grid is never added to the panel, stays read-only and gets no help
        ' handler, so nothing from it can be seen or edited.
        If grdAut.Init(autDescrizioni) Then

            ' OK!

            ' Inserimento nel pannello
            panAut.Controls.Add(grdAut)

            ' Riempie il pannello
            grdAut.Dock = DockStyle.Fill

            ' Aggiorna lo stato dei controlli
            grdAut.AbilitaControlli()

            ' Abilita scrittura
            grdAut.ReadOnlyTable = False

            ' Gestione della guida della griglia
            AddHandler grdAut.NeedHelp, AddressOf grdAut_NeedHelp

        Else

            ' Grid non inizializzata

            ' Disabilita scrittura
            grdAut.ReadOnlyTable = True

        End If
    End Sub

    ''' <summary>
    ''' The page name comes from the grid's topic: "Norma" gives "cem4_aut_Norma.htm", and a null or
    ''' empty topic falls back to "cem4_aut.htm".
    ''' </summary>
    Private Sub grdAut_NeedHelp(sender As Object, e As EventArgs(Of String))
        Dim htmlFileName As String = String.Empty
        If String.IsNullOrEmpty(e.Value) Then
            htmlFileName = "cem4_aut.htm"
        Else
            htmlFileName = "cem4_aut_" & e.Value & ".htm"
        End If
        Help.ShowHelp(Me, hlpProv.HelpNamespace, htmlFileName)
    End Sub

#End Region

#Region " Gestione eventi "

    ''' <summary>
    ''' Edits are written only when cheSalva is checked; otherwise nothing is persisted here.
    ''' </summary>
    Private Sub buOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOk.Click
        ' OK!

        ' Salva le autorizzazioni modificate
        If cheSalva.Checked Then
            Try

                ' Percorso del file di configurazione
                Dim fPath As String = clUtente.SystemUserPath()

                ' FileMode.Create truncates any existing file, so the full current authorization
                ' set replaces its old contents.
                Using File As New IO.FileStream(fPath, IO.FileMode.Create)

                    ' Salva le autorizzazioni
                    clUtente.SystemUser.SaveAutorizzazioni(CType(File, IO.Stream))

                    ' Closes the file
                    File.Close()

                End Using

            Catch ex As Exception

                ' Generate error
                If BaseApp.Current.EventMan.Generate(ex) Then

                    ' Display the error messagess
                    BaseApp.Current.EventMan.Display()

                End If

            End Try
        End If
    End Sub

    Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click
        ' Opens the help page for the keyword that the help provider holds for this form.
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

#End Region

#Region " Implementazione di IAppWinStyle "

    Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
        Get
            ' Only the title panel is reported as a title control for the window style.
            Return New Control() {panTitolo}
        End Get
    End Property

#End Region

End Class
End Namespace
